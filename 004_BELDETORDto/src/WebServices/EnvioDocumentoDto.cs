/*
 * Holds the values for sending a document: sMesInfo, sRFC, certificate and key paths,
 * sPwdCertificado, delegación, unit, consulted month, movement type, sala and turno. It has only a
 * default constructor, so every value is set through the properties. ToString writes seven of the
 * eleven values, pipe-delimited.
 */
namespace BELDETOR.Dto.WebServices
{
    /// <summary>
    /// Definición del objeto DTO
    /// </summary>
   public class EnvioDocumentoDto : AbstractDto
    {
        /// <summary>
        /// None of these fields has an initializer, so each stays null until its setter runs.
        /// Concatenation in ToString writes a null as an empty field.
        /// </summary>
        private string smesinfo;

        private string srfc;

        private string spathcertificado;

        private string spwdcertificado;

        private string scvedelegacion;

        private string scvenumerounidad;

        private string smesconsulta;

        private string stipomovimiento;

        private string scvenumerosala;

        private string scveturno;

        private string spathKey;


        #region Constructores

        public EnvioDocumentoDto() { }

        #endregion

        #region Métodos
        public string sMesInfo
        {
            get { return smesinfo; }
            set { smesinfo = value; }
        }
        public string sRFC
        {
            get { return srfc; }
            set { srfc = value; }
        }
        public string sPathCertificado
        {
            get { return spathcertificado; }
            set { spathcertificado = value; }
        }
        public string sPwdCertificado
        {
            get { return spwdcertificado; }
            set { spwdcertificado = value; }
        }
        public string sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }
        public string sCveNumeroUnidad
        {
            get { return scvenumerounidad; }
            set { scvenumerounidad = value; }
        }
        public string sMesConsulta
        {
            get { return smesconsulta; }
            set { smesconsulta = value; }
        }
        public string sTipoMovimiento
        {
            get { return stipomovimiento; }
            set { stipomovimiento = value; }
        }
        public string sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { scvenumerosala = value; }
        }
        public string sCveTurno
        {
            get { return scveturno; }
            set { scveturno = value; }
        }
        public string sPathKey
        {
            get { return spathKey; }
            set { spathKey = value; }
        }
        #endregion

        #region ToString
        /// <summary>
        /// Método ToString del objeto DTO
        /// </summary>
        /// <returns>Cadena de texto regresada</returns>
        public override string ToString()
        {
            // base.ToString() is not included here, and sCveDelegacion, sCveNumeroUnidad,
            // sMesConsulta and sTipoMovimiento are not written. A fresh instance, with all values
            // null, prints as seven bare pipes: |||||||.
            var s = "";
            s = s + sMesInfo + "|";
            s = s + sRFC + "|";
            s = s + sPathCertificado + "|";
            s = s + sPwdCertificado + "|";
            s = s + sCveNumeroSala + "|";
            s = s + sCveTurno + "|";
            s = s + sPathKey + "|";
            return s;
        }
        #endregion
    }
   
}
