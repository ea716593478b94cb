/*
 * Holds one row with its own key, four location code strings, an iCveMinutaDesarrollada_Detalle
 * key, an iCveCatFrutas key and a decimal proportion. Instances come from the empty, positional or
 * copy constructor. ToString writes the eight values in declaration order as pipe-terminated
 * segments after the base class text.
 */
using System;
namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class Pca_ControlFrutasMinutaDesarrolladaDtoSync : BaseDto
    {
        public Int32 iCveControlFrutasMinutaDesarrollada { get; set; }
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }
        public Int32 iCveMinutaDesarrollada_Detalle { get; set; }
        public Int32 iCveCatFrutas { get; set; }
        /// <summary>
        /// Decimal keeps the proportion exact, so 0.25 stays 0.25 rather than a binary
        /// approximation. No range is enforced here, so values above 1 or below 0 pass through.
        /// </summary>
        public Decimal nProporcion { get; set; }

        public Pca_ControlFrutasMinutaDesarrolladaDtoSync()
        {
        }

        /// <summary>
        /// The first argument is this row's own key. The MinutaDesarrollada_Detalle and CatFrutas
        /// keys come after the location codes, so swapping two Int32 arguments compiles without any
        /// error.
        /// </summary>
        public Pca_ControlFrutasMinutaDesarrolladaDtoSync(
          Int32 CveControlFrutasMinutaDesarrollada,
          String CveNumeroUnidad,
          String CveDelegacion,
          String CveEsquema,
          String CveLocalidad,
          Int32 CveMinutaDesarrollada_Detalle,
          Int32 CveCatFrutas,
          Decimal Proporcion)
        {
            this.iCveControlFrutasMinutaDesarrollada = CveControlFrutasMinutaDesarrollada;
            sCveNumeroUnidad = CveNumeroUnidad;
            sCveDelegacion = CveDelegacion;
            sCveEsquema = CveEsquema;
            sCveLocalidad = CveLocalidad;
            this.iCveMinutaDesarrollada_Detalle = CveMinutaDesarrollada_Detalle;
            this.iCveCatFrutas = CveCatFrutas;
            this.nProporcion = Proporcion;
        }

        public Pca_ControlFrutasMinutaDesarrolladaDtoSync(Pca_ControlFrutasMinutaDesarrolladaDtoSync dto)
        {
            this.iCveControlFrutasMinutaDesarrollada = dto.iCveControlFrutasMinutaDesarrollada;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            sCveEsquema = dto.sCveEsquema;
            sCveLocalidad = dto.sCveLocalidad;
            this.iCveMinutaDesarrollada_Detalle = dto.iCveMinutaDesarrollada_Detalle;
            this.iCveCatFrutas = dto.iCveCatFrutas;
            this.nProporcion = dto.nProporcion;
        }

        public override String ToString()
        {
            String sClass = "";
            sClass += base.ToString();
            sClass += iCveControlFrutasMinutaDesarrollada.ToString() + "|";
            sClass += sCveNumeroUnidad + "|";
            sClass += sCveDelegacion + "|";
            sClass += sCveEsquema + "|";
            sClass += sCveLocalidad + "|";
            sClass += iCveMinutaDesarrollada_Detalle.ToString() + "|";
            sClass += iCveCatFrutas.ToString() + "|";
            // Decimal.ToString keeps trailing zeros from the stored scale, so 0.50 prints as
            // "0.50". The decimal separator follows the current culture.
            sClass += nProporcion.ToString() + "|";
            return sClass;
        }
    }
}
