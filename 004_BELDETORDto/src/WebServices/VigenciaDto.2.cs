/*
 * Carries validity query parameters: option, delegation, unit, room, year, month, period, NSS,
 * request status, CURP and info month. The numbers are nullable ints that start at 0, so
 * StartNullDto can clear every field to null. ToString writes base.ToString() followed by the
 * eleven values, each ending in "|".
 */
namespace BELDETOR.Dto.WebServices
{
    public class VigenciaDto : AbstractDto
    {
        #region Atributos
        private int? iopcion = 0;
        private string scveDelegacion = "";
        private string scveNumUnidad = "";
        private string ssala = "";
        private int? ianio = 0;
        private int? imes = 0;
        private int? iperiodo = 0;
        private string snss = "";
        private string sestatusSolicitud = "";
        private string scurp = "";
        private string smesinfo = "";        
        #endregion

        #region Constructores

        public VigenciaDto():base()
        {

        }
        /// <summary>
        /// Chains to this(), which runs the base constructor, and then overwrites every field. The
        /// int arguments convert implicitly to int?, so this overload cannot set a number to null.
        /// </summary>
        public VigenciaDto(int opcion, string cveDelegacion, string cveNumUnidad, string sala, int anio, int mes, int periodo, string nss, string estatusSol, string curp,string smesinfo)
            : this()
        {
            iopcion = opcion;
            scveDelegacion = cveDelegacion;
            scveNumUnidad = cveNumUnidad;
            ssala = sala;
            ianio = anio;
            imes = mes;
            iperiodo = periodo;
            snss = nss;
            sestatusSolicitud = estatusSol;
            // Goes through the sCurp property while the lines around it use fields. The property
            // only stores the value, so the result is the same.
            sCurp = curp;
            // The parameter smesinfo hides the field of the same name, so "this." is required.
            // Without it the parameter would be assigned to itself and the field would stay "".
            this.smesinfo = smesinfo;
        }

        /// <summary>
        /// Copies all eleven fields from dto after this() runs. Nulls in dto, such as those left by
        /// StartNullDto, come across as null.
        /// </summary>
        public VigenciaDto(VigenciaDto dto)
            : this()
        {
            iopcion = dto.iopcion;
            scveDelegacion = dto.scveDelegacion;
            scveNumUnidad = dto.scveNumUnidad;
            ssala = dto.ssala;
            ianio = dto.ianio;
            imes = dto.imes;
            iperiodo = dto.iperiodo;
            snss = dto.snss;
            sestatusSolicitud = dto.sestatusSolicitud;
            sCurp = dto.sCurp;
            smesinfo = dto.smesinfo;
        }
        #endregion

        #region Accesadores
        public int? iOpcion
        {
            get { return iopcion; }
            set { iopcion = value; }
        }
        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }
        public string sCveNumUnidad
        {
            get { return scveNumUnidad; }
            set { scveNumUnidad = value; }
        }
        public string sSala
        {
            get { return ssala; }
            set { ssala = value; }
        }
        public int? iAnio
        {
            get { return ianio; }
            set { ianio = value; }
        }
        public int? iMes
        {
            get { return imes; }
            set { imes = value; }
        }
        public int? iPeriodo
        {
            get { return iperiodo; }
            set { iperiodo = value; }
        }
        public string sNSS
        {
            get { return snss; }
            set { snss = value; }
        }
        public string sEstatusSolicitud
        {
            get { return sestatusSolicitud; }
            set { sestatusSolicitud = value; }
        }
        public string sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }
        public string sMesInfo
        {
            get { return smesinfo; }
            set { smesinfo = value; }
        }
        #endregion

        #region Métodos
        public override string ToString()
        {
            string sColumnas = "";
            sColumnas += base.ToString();

            // A null option, year, month or period prints as "" through Nullable ToString, leaving
            // just "|".
            sColumnas += iOpcion.ToString() + "|";
            sColumnas += sCveDelegacion + "|";
            sColumnas += sCveNumUnidad + "|";
            sColumnas += sSala + "|";
            sColumnas += iAnio.ToString() + "|";
            sColumnas += iMes.ToString() + "|";
            sColumnas += iPeriodo.ToString() + "|";
            sColumnas += sNSS + "|";
            sColumnas += sEstatusSolicitud + "|";
            sColumnas += sCurp + "|";
            sColumnas += sMesInfo + "|";
            return sColumnas;
        }

        /// <summary>
        /// Sets all eleven values to null. A later ToString then gives base.ToString() followed by
        /// eleven "|" and nothing else.
        /// </summary>
        public override void StartNullDto()
        {
            iOpcion = null;
            sCveDelegacion = null;
            sCveNumUnidad = null;
            sSala = null;
            iAnio = null;
            iMes = null;
            iPeriodo = null;
            sNSS = null;
            sEstatusSolicitud = null;
            sCurp = null;
            sMesInfo = null;
        }
        #endregion
    }
}
