/*
 * Records one weight and height measurement for a child identified by CURP, with its date, notes,
 * actions, integer type codes, optional indicator codes, an optional decimal nPC and four location
 * code strings. The positional constructor takes its arguments in exactly the property declaration
 * order. The copy constructor duplicates another instance. ToString writes the same fields in the
 * same order as pipe-terminated segments after the base text.
 */
using System;
namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class NinosTallaPesoDtoSync : BaseDto
    {
        public String sCURPNino { get; set; }
        /// <summary>
        /// Despite the i prefix, weight and height are Decimal, so fractional values such as 12.5
        /// keep their digits.
        /// </summary>
        public Decimal iPeso { get; set; }
        public Decimal iTalla { get; set; }
        public DateTime dFechaMedicion { get; set; }
        public String sObservaciones { get; set; }
        public String sAcciones { get; set; }
        public Int32 iTipoPeso { get; set; }
        public Int32 iTipoTalla { get; set; }
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }
        /// <summary>
        /// Both indicator codes and nPC are nullable. When one is null, ToString writes an empty
        /// segment instead of failing.
        /// </summary>
        public Int16? iCveIndPeso { get; set; }
        public Int16? iCveIndTalla { get; set; }
        public Decimal? nPC { get; set; }

        public NinosTallaPesoDtoSync()
        {
        }

        /// <summary>
        /// Every parameter has the same name as its property, so each assignment needs this.
        /// Dropping it would assign parameters to themselves and leave the instance at its
        /// defaults.
        /// </summary>
        public NinosTallaPesoDtoSync(String sCURPNino, Decimal iPeso, Decimal iTalla, DateTime dFechaMedicion, String sObservaciones, String sAcciones, Int32 iTipoPeso, Int32 iTipoTalla, String sCveNumeroUnidad, String sCveDelegacion, String sCveEsquema, String sCveLocalidad, Int16? iCveIndPeso, Int16? iCveIndTalla, Decimal? nPC)
        {
            this.sCURPNino = sCURPNino;
            this.iPeso = iPeso;
            this.iTalla = iTalla;
            this.dFechaMedicion = dFechaMedicion;
            this.sObservaciones = sObservaciones;
            this.sAcciones = sAcciones;
            this.iTipoPeso = iTipoPeso;
            this.iTipoTalla = iTipoTalla;
            this.sCveNumeroUnidad = sCveNumeroUnidad;
            this.sCveDelegacion = sCveDelegacion;
            this.sCveEsquema = sCveEsquema;
            this.sCveLocalidad = sCveLocalidad;
            this.iCveIndPeso = iCveIndPeso;
            this.iCveIndTalla = iCveIndTalla;
            this.nPC = nPC;
        }

        public NinosTallaPesoDtoSync(NinosTallaPesoDtoSync dto)
        {
            sCURPNino = dto.sCURPNino;
            iPeso = dto.iPeso;
            iTalla = dto.iTalla;
            dFechaMedicion = dto.dFechaMedicion;
            sObservaciones = dto.sObservaciones;
            sAcciones = dto.sAcciones;
            iTipoPeso = dto.iTipoPeso;
            iTipoTalla = dto.iTipoTalla;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            sCveEsquema = dto.sCveEsquema;
            sCveLocalidad = dto.sCveLocalidad;
            iCveIndPeso = dto.iCveIndPeso;
            iCveIndTalla = dto.iCveIndTalla;
            nPC = dto.nPC;
        }

        public override String ToString()
        {
            string sClass = "";
            sClass += base.ToString();
            sClass += sCURPNino + "|";
            // Decimal.ToString uses the current culture, so 12.5 prints as "12.5" or "12,5"
            // depending on regional settings.
            sClass += iPeso.ToString() + "|";
            sClass += iTalla.ToString() + "|";
            sClass += dFechaMedicion.ToShortDateString() + "|";
            sClass += sObservaciones + "|";
            sClass += sAcciones + "|";
            sClass += iTipoPeso.ToString() + "|";
            sClass += iTipoTalla.ToString() + "|";
            sClass += sCveNumeroUnidad + "|";
            sClass += sCveDelegacion + "|";
            sClass += sCveEsquema + "|";
            sClass += sCveLocalidad + "|";
            sClass += iCveIndPeso.ToString() + "|";
            sClass += iCveIndTalla.ToString() + "|";
            sClass += nPC.ToString() + "|";

            return sClass;
        }
    }
}
