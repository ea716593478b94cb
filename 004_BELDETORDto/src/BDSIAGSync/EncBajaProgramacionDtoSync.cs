/*
 * Holds one record made of an integer id, a year, a decimal folio, a date, a reason code, and an
 * optional capture flag and capture date, keyed by four location code strings. Callers build it in
 * one of three ways: the parameterless constructor plus setters, the positional constructor, or
 * the copy constructor, which reproduces another instance property by property. ToString writes
 * every value into one pipe-terminated line after the base class text, so the order of the lines
 * there defines the line layout.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class EncBajaProgramacionDtoSync:BaseDto
    {
        public Int32 Id { get; set; }
        public Int16 Anio { get; set; }
        public Decimal Folio { get; set; }
        public DateTime Baja { get; set; }
        public String CveMotivoBaja { get; set; }
        public Boolean? CapturadaDirectora { get; set; }
        public DateTime? CapturaDirectora { get; set; }
        
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }

        public EncBajaProgramacionDtoSync()
        {
        }

        /// <summary>
        /// Parameters come in a different order from the property declarations. The four location
        /// codes follow the id and come before year and folio, so positional callers must follow
        /// this signature rather than the property list.
        /// </summary>
        public EncBajaProgramacionDtoSync(Int32 id, String CveNumeroUnidad, String CveDelegacion, String CveEsquema, String CveLocalidad, Int16 anio, Decimal folio, DateTime baja, String CveMotivoBaja, Boolean? capturadaDirectora, DateTime? capturaDirectora)
        {
            Id = id; 
            sCveNumeroUnidad = CveNumeroUnidad;
            sCveDelegacion = CveDelegacion; 
            sCveEsquema = CveEsquema;
            sCveLocalidad = CveLocalidad;
            Anio = anio;
            Folio = folio;
            Baja = baja;
            // The parameter has the same name as the property, so this. is required here. Without
            // it the parameter would be assigned to itself and the property would stay null.
            this.CveMotivoBaja = CveMotivoBaja;
            CapturadaDirectora = capturadaDirectora;
            CapturaDirectora = capturaDirectora;
        }

        public EncBajaProgramacionDtoSync(EncBajaProgramacionDtoSync dto)
        {
            Id = dto.Id;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            sCveEsquema = dto.sCveEsquema;
            sCveLocalidad = dto.sCveLocalidad;
            Anio = dto.Anio;
            Folio = dto.Folio;
            Baja = dto.Baja;
            CveMotivoBaja = dto.CveMotivoBaja;
            CapturadaDirectora = dto.CapturadaDirectora;
            CapturaDirectora = dto.CapturaDirectora;
        }

        public override String ToString()
        {
            String sClass = "";
            sClass += base.ToString();
            sClass += Id.ToString() + "|";
            sClass += sCveNumeroUnidad + "|";
            sClass += sCveDelegacion + "|";
            sClass += sCveEsquema + "|";
            sClass += sCveLocalidad + "|";
            sClass += Anio.ToString() + "|";
            sClass += Folio.ToString() + "|";
            sClass += Baja.ToShortDateString() + "|";
            sClass += CveMotivoBaja + "|";
            // Nullable bool prints "True", "False", or an empty string when null, so a missing
            // value still leaves its pipe in place.
            sClass += CapturadaDirectora.ToString() + "|";
            sClass += (CapturaDirectora.HasValue ? CapturaDirectora.Value.ToShortDateString() : "") + "|";

            return sClass;
        }
    }
}
