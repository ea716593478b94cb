/*
 * Holds one rations summary record: an integer key, four location code strings, a creation date,
 * an optional start and end date and two boolean flags. It has empty, positional and copy
 * constructors. ToString writes all ten values in declaration order as pipe-terminated segments
 * after the base class text, formatting dates as culture-dependent short dates.
 */
using System;
namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class Pca_ConcentradoRacionesDtoSync : BaseDto
    {
        public Int32 iCveConcentradoRaciones { get; set; }
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }
        /// <summary>
        /// The creation date is non-nullable, so an unset one reads DateTime.MinValue. The period
        /// bounds below may be null.
        /// </summary>
        public DateTime dFechaCreacion { get; set; }
        public DateTime? dFechaInicio { get; set; }
        public DateTime? dFechaFin { get; set; }
        public Boolean bPlaneado { get; set; }
        public Boolean bAutomatico { get; set; }

        public Pca_ConcentradoRacionesDtoSync()
        {
        }

        /// <summary>
        /// Nothing checks that FechaInicio precedes FechaFin; both are stored as given.
        /// </summary>
        public Pca_ConcentradoRacionesDtoSync(
          Int32 CveConcentradoRaciones,
          String CveNumeroUnidad,
          String CveDelegacion,
          String CveEsquema,
          String CveLocalidad,
          DateTime FechaCreacion,
          DateTime? FechaInicio,
          DateTime? FechaFin,
          Boolean Planeado,
          Boolean Automatico)
        {
            this.iCveConcentradoRaciones = CveConcentradoRaciones;
            sCveNumeroUnidad = CveNumeroUnidad;
            sCveDelegacion = CveDelegacion;
            sCveEsquema = CveEsquema;
            sCveLocalidad = CveLocalidad;
            this.dFechaCreacion = FechaCreacion;
            this.dFechaInicio = FechaInicio;
            this.dFechaFin = FechaFin;
            this.bPlaneado = Planeado;
            this.bAutomatico = Automatico;
        }

        public Pca_ConcentradoRacionesDtoSync(Pca_ConcentradoRacionesDtoSync dto)
        {
            this.iCveConcentradoRaciones = dto.iCveConcentradoRaciones;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            sCveEsquema = dto.sCveEsquema;
            sCveLocalidad = dto.sCveLocalidad;
            this.dFechaCreacion = dto.dFechaCreacion;
            this.dFechaInicio = dto.dFechaInicio;
            this.dFechaFin = dto.dFechaFin;
            this.bPlaneado = dto.bPlaneado;
            this.bAutomatico = dto.bAutomatico;
        }

        public override String ToString()
        {
            String sClass = "";
            sClass += base.ToString();
            sClass += iCveConcentradoRaciones.ToString() + "|";
            sClass += sCveNumeroUnidad + "|";
            sClass += sCveDelegacion + "|";
            sClass += sCveEsquema + "|";
            sClass += sCveLocalidad + "|";
            sClass += dFechaCreacion.ToShortDateString() + "|";
            // A null start or end date becomes an empty segment, so the line keeps ten pipes. For
            // example, with no end date the line shows two adjacent pipes "||" right before the
            // two flags.
            sClass += (dFechaInicio.HasValue ? dFechaInicio.Value.ToShortDateString() : "") + "|";
            sClass += (dFechaFin.HasValue ? dFechaFin.Value.ToShortDateString() : "") + "|";
            sClass += bPlaneado.ToString() + "|";
            sClass += bAutomatico.ToString() + "|";
            return sClass;
        }
    }
}
