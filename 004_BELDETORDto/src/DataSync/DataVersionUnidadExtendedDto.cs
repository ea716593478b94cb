/*
 * Extends DataVersionUnidadDto with two ints, iVersionIni and iVersionFin, and six strings. It can
 * copy itself, including four inherited values. Its ToString writes its own eight values first and
 * appends the base text last, the reverse of the order the other DTOs here use.
 */
using System;

namespace BELDETOR.Dto.DataSync
{
    public class DataVersionUnidadExtendedDto : DataVersionUnidadDto
    {
        private int iversionIni = 0;
        private int iversionFin = 0;
        private String sparametros = "";
        private String scveNumeroUnidad = "";
        private String scveDelegacion = "";
        private String scveEsquema = "";
        private String scveLocalidad = "";
        private String sversion = "";

        public DataVersionUnidadExtendedDto() { }

        /// <summary>
        /// DataVersionUnidadDto's parameterless constructor builds the base part first. Then
        /// iVersion, dFecha, sComando and iServer are overwritten through their inherited
        /// properties. An inherited value not set in this list is not carried into the copy, so a
        /// new base property has to be added here to survive copying. A null dto throws
        /// NullReferenceException.
        /// </summary>
        public DataVersionUnidadExtendedDto(DataVersionUnidadExtendedDto dto)
        {
            this.iversionIni = dto.iversionIni;
            this.iversionFin = dto.iversionFin;
            this.sparametros = dto.sparametros;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveEsquema = dto.scveEsquema;
            this.scveLocalidad = dto.scveLocalidad;
            this.sversion = dto.sversion;

            this.iVersion = dto.iVersion;
            this.dFecha = dto.dFecha;
            this.sComando = dto.sComando;
            this.iServer = dto.iServer;
        }

        public int iVersionIni
        {
            get { return iversionIni; }
            set { iversionIni = value; }
        }

        public int iVersionFin
        {
            get { return iversionFin; }
            set { iversionFin = value; }
        }

        public String sParametros
        {
            get { return sparametros; }
            set { sparametros = value; }
        }

        public String sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { scveNumeroUnidad = value; }
        }

        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public String sCveEsquema
        {
            get { return scveEsquema; }
            set { scveEsquema = value; }
        }

        public String sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }

        public String sVersion
        {
            get { return sversion; }
            set { sversion = value; }
        }

        /// <summary>
        /// Example: iVersionIni 3, iVersionFin 7 and all six strings empty give "3|7|" followed by
        /// six more "|". After that comes whatever DataVersionUnidadDto.ToString returns, with no
        /// separator in between.
        /// </summary>
        public override string ToString()
        {
            String cadena = "";
            cadena += this.iVersionIni + "|";
            cadena += this.iVersionFin + "|";
            cadena += this.sParametros + "|";
            cadena += this.sCveNumeroUnidad + "|";
            cadena += this.sCveDelegacion + "|";
            cadena += this.sCveEsquema + "|";
            cadena += this.sCveLocalidad + "|";
            cadena += this.sVersion + "|";

            cadena += base.ToString();
            return cadena;
        }
    }
}
