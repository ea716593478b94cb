/*
 * Holds one census detail row with these values: its own key, four location code strings, an
 * iCveCenso value (the key name of Pca_CensoDtoSync), a feeding schedule key and an attendance
 * count. Instances come from the empty, positional or copy constructor. ToString writes the eight
 * values in declaration order, each followed by a pipe, after the base class text.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class Pca_Censo_DetalleDtoSync : BaseDto
    {
        public Int32 iCveCensoDetalle { get; set; }
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }
        public Int32 iCveCenso { get; set; }
        public Int32 iCveHorarioAlimentacion { get; set; }
        /// <summary>
        /// Plain Int32 count that defaults to 0. Nothing here rejects negative values.
        /// </summary>
        public Int32 iAsistencias { get; set; }

        public Pca_Censo_DetalleDtoSync()
        {
        }

        /// <summary>
        /// Parameters follow the property order exactly, so the signature matches the layout of
        /// ToString's output.
        /// </summary>
        public Pca_Censo_DetalleDtoSync(
          Int32 CveCensoDetalle,
          String CveNumeroUnidad,
          String CveDelegacion,
          String CveEsquema,
          String CveLocalidad,
          Int32 CveCenso,
          Int32 CveHorarioAlimentacion,
          Int32 Asistencias)
        {
            iCveCensoDetalle = CveCensoDetalle;
            sCveNumeroUnidad = CveNumeroUnidad;
            sCveDelegacion = CveDelegacion;
            sCveEsquema = CveEsquema;
            sCveLocalidad = CveLocalidad;
            iCveCenso = CveCenso;
            iCveHorarioAlimentacion = CveHorarioAlimentacion;
            iAsistencias = Asistencias;
        }

        public Pca_Censo_DetalleDtoSync(Pca_Censo_DetalleDtoSync dto)
        {
            iCveCensoDetalle = dto.iCveCensoDetalle;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            sCveEsquema = dto.sCveEsquema;
            sCveLocalidad = dto.sCveLocalidad;
            iCveCenso = dto.iCveCenso;
            iCveHorarioAlimentacion = dto.iCveHorarioAlimentacion;
            iAsistencias = dto.iAsistencias;
        }

        public override String ToString()
        {
            String sClass = "";
            sClass += base.ToString();
            sClass += iCveCensoDetalle.ToString() + "|";
            sClass += sCveNumeroUnidad + "|";
            sClass += sCveDelegacion + "|";
            sClass += sCveEsquema + "|";
            sClass += sCveLocalidad + "|";
            sClass += iCveCenso.ToString() + "|";
            sClass += iCveHorarioAlimentacion.ToString() + "|";
            // With iCveHorarioAlimentacion 3 and iAsistencias 25 the line ends in "|3|25|". The
            // last pipe is a terminator, not a separator.
            sClass += iAsistencias.ToString() + "|";
            return sClass;
        }
    }
}
