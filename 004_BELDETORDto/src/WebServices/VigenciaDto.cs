/*
 * Gathers the parameters of a validity query and serializes them as a pipe-delimited line after
 * the inherited text. The parameters are option, delegation and unit keys, room, year, month,
 * period, NSS, request status, CURP and month info. Every numeric member is a nullable int, so
 * StartNullDto can clear all eleven members, after which ToString prints eleven empty slots. The
 * full constructor takes plain ints, so values built through it are always set.
 */
using System;


namespace BELDETOR.Dto.WebServices
{
    public class VigenciaDto : AbstractDto
    {        
        /// <summary>
        /// The numeric fields default to 0 rather than null. Only StartNullDto or an explicit null
        /// assignment makes them unset.
        /// </summary>
        private int? iopcion = 0;
        private String scveDelegacion = "";
        private String scveNumUnidad = "";
        private String ssala = "";
        private int? ianio = 0;
        private int? imes = 0;
        private int? iperiodo = 0;
        private String snss = "";
        private String sestatusSolicitud = "";
        private String scurp = "";
        private String smesinfo = "";

        /// <summary>
        /// Constructor por defecto
        /// </summary>
        public VigenciaDto() { }

        /// <summary>
        /// Constructor
        /// </summary>
        public VigenciaDto(int opcion, String cveDelegacion, String cveNumUnidad,
                            String sala, int anio, int mes, int periodo,
                            String nss, String estatusSol, String curp, String smesinfo)
        {
            // The int arguments convert implicitly into the nullable fields, so an instance built
            // by this constructor has all four numbers set.
            this.iopcion = opcion;
            this.scveDelegacion = cveDelegacion;
            this.scveNumUnidad = cveNumUnidad;
            this.ssala = sala;
            this.ianio = anio;
            this.imes = mes;
            this.iperiodo = periodo;
            this.snss = nss;
            this.sestatusSolicitud = estatusSol;
            // Assigning through sCurp stores into scurp exactly as a direct field assignment
            // would, since the setter does nothing else.
            this.sCurp = curp;
            this.smesinfo = smesinfo;
        }

        /// <summary>
        /// Constructor por copia
        /// </summary>
        public VigenciaDto(VigenciaDto dto)
        {
            // Copies all eleven members by value or by immutable string reference, so changing the
            // copy never affects dto.
            this.iopcion = dto.iopcion;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveNumUnidad = dto.scveNumUnidad;
            this.ssala = dto.ssala;
            this.ianio = dto.ianio;
            this.imes = dto.imes;
            this.iperiodo = dto.iperiodo;
            this.snss = dto.snss;
            this.sestatusSolicitud = dto.sestatusSolicitud;
            this.sCurp = dto.sCurp;
            this.smesinfo = dto.smesinfo;
        }

        public int? iOpcion
        {
            get { return iopcion; }
            set { iopcion = value; }
        }

        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public String sCveNumUnidad
        {
            get { return scveNumUnidad; }
            set { scveNumUnidad = value; }
        }

        public String sSala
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

        public String sNSS
        {
            get { return snss; }
            set { snss = value; }
        }

        public String sEstatusSolicitud
        {
            get { return sestatusSolicitud; }
            set { sestatusSolicitud = value; }
        }

        public String sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }

        public String sMesInfo
        {
            get { return smesinfo; }
            set { smesinfo = value; }
        }

        /// <summary>
        /// The order here is the wire layout: option, delegation, unit, room, year, month, period,
        /// NSS, status, CURP, month info. With option 1, month 7 and period 2, the option slot
        /// reads "1|" and the month and period slots read "7|2|".
        /// </summary>
        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();
            // iOpcion + "|" and iAnio.ToString() behave alike for null: both give empty text
            // before the pipe, so a cleared instance prints eleven bare pipes after the base text.
            Trama += iOpcion + "|";
            Trama += sCveDelegacion  + "|";
            Trama += sCveNumUnidad   + "|";
            Trama += sSala + "|";
            Trama += iAnio.ToString() + "|";
            Trama += iMes.ToString() + "|";
            Trama += iPeriodo.ToString() + "|";
            Trama += sNSS + "|";
            Trama += sEstatusSolicitud + "|";
            Trama += sCurp + "|";
            Trama += sMesInfo + "|";
            return Trama;
        }

        /// <summary>
        /// Sets all eleven members to null, including the four numbers, which the plain-int
        /// constructor can never leave unset.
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
    }
}
