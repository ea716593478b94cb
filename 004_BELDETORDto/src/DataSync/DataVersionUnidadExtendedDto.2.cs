/*
 * Holds a version record for a unit, adding a start and end version, a parameter string, unit,
 * delegation, schema and locality keys, and a version text. The copy constructor does not call a
 * base copy constructor. It copies its own eight fields directly and the inherited iVersion,
 * dFecha, sComando and iServer through their properties. ToString writes this class's fields first
 * and the base text last, which is the reverse of the sibling records.
 */
using System;

namespace BELDETOR.Dto.DataSync
{
    public class DataVersionUnidadExtendedDto : DataVersionUnidadDto
    {
        /// <summary>
        /// Both versions start at 0, and this class does not check that the start is not after the
        /// end.
        /// </summary>
        private int iversionIni = 0;
        private int iversionFin = 0;
        private string sparametros = "";
        private string scveNumeroUnidad = "";
        private string scveDelegacion = "";
        private string scveEsquema = "";
        private string scveLocalidad = "";
        private string sversion = "";

        public DataVersionUnidadExtendedDto()
	    {}
	
	    /// <summary>
	    /// A field added to this class or the base must also be copied here by hand, because no
	    /// base copy constructor is called.
	    /// </summary>
	    public DataVersionUnidadExtendedDto(DataVersionUnidadExtendedDto dto)
	    {
            this.iversionIni = dto.iversionIni;
            this.iversionFin = dto.iversionFin;
            this.sparametros = dto.sparametros;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveEsquema = dto.scveEsquema;
            this.scveLocalidad =dto.scveLocalidad;
            this.sversion=dto.sversion;
            // These four inherited values are set through their properties on the object built by
            // the parameterless base constructor.
            this.iVersion = dto.iVersion;
            this.dFecha = dto.dFecha;
            this.sComando = dto.sComando;
            this.iServer = dto.iServer;
	    }

        public int iVersionIni
        {
            get { return iversionIni; }
            set { this.iversionIni = value; }
        }
        public int iVersionFin
        {
            get { return iversionFin; }
            set { this.iversionFin = value; }
        }
        public String sParametros
        {
            get { return sparametros; }
            set { this.sparametros = value; }
        }
        public String sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { this.scveNumeroUnidad = value; }
        }
        public String sCveDelegacion
        {
            get { return scveDelegacion; }
            set { this.scveDelegacion = value; }
        }
        public String sCveEsquema
        {
            get { return scveEsquema; }
            set { this.scveEsquema = value; }
        }
        public String sCveLocalidad
        {
            get { return scveLocalidad; }
            set { this.scveLocalidad = value; }
        }
        public String sVersion
        {
            get { return sversion; }
            set { this.sversion = value; }
        }
        /// <summary>
        /// Each of this class's values is followed by '|', and the base text comes after with no
        /// separator of its own. For example, start 3, end 7 and every string empty give
        /// "3|7|||||||" followed by the base text.
        /// </summary>
        public override string ToString()
        {
            String sSalida = "";
            sSalida = sSalida + this.iVersionIni.ToString() + "|";
            sSalida = sSalida + this.iVersionFin.ToString() + "|";
            sSalida = sSalida + this.sParametros + "|";
            sSalida = sSalida + this.sCveNumeroUnidad + "|";
            sSalida = sSalida + this.sCveDelegacion + "|";
            sSalida = sSalida + this.sCveEsquema + "|";
            sSalida = sSalida + this.sCveLocalidad + "|";
            sSalida = sSalida + this.sVersion + "|";
            sSalida = sSalida + base.ToString();
            return sSalida;
        }
    }
    
}
