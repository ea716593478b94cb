/*
 * Holds one answer record: its own id, an IdProgramacion, a question category id, an optional
 * yes/no answer and free answer text, keyed by four location code strings. Instances come from the
 * empty, positional or copy constructor. ToString writes each value followed by a pipe after the
 * base class text.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{

    [Serializable()]
    public class EncBajaRespuestaDtoSync:BaseDto
    {
        public Int32 Id { get; set; }
        public Int32 IdProgramacion { get; set; }
        public Int32 IdCategoriaPregunta { get; set; }
        /// <summary>
        /// Nullable, so an unanswered yes/no question stays distinct from false. ToString renders
        /// null as an empty segment.
        /// </summary>
        public Boolean? Respuesta { get; set; }
        public String RespuestaAbierta { get; set; }
        
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }

        public EncBajaRespuestaDtoSync()
        {
        }

        /// <summary>
        /// Location codes come right after the id and ahead of IdProgramacion and
        /// IdCategoriaPregunta, unlike the property order.
        /// </summary>
        public EncBajaRespuestaDtoSync(Int32 id, String CveNumeroUnidad, String CveDelegacion, String CveEsquema, String CveLocalidad, Int32 idProgramacion, Int32 idCategoriaPregunta, Boolean? respuesta, String respuestaAbierta)
        {
            Id = id;
            sCveNumeroUnidad = CveNumeroUnidad;
            sCveDelegacion = CveDelegacion;
            sCveEsquema = CveEsquema;
            sCveLocalidad = CveLocalidad;
            IdProgramacion = idProgramacion;
            IdCategoriaPregunta = idCategoriaPregunta;
            Respuesta = respuesta;
            RespuestaAbierta = respuestaAbierta;
        }

        public EncBajaRespuestaDtoSync(EncBajaRespuestaDtoSync dto)
        {
            Id = dto.Id;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            sCveEsquema = dto.sCveEsquema;
            sCveLocalidad = dto.sCveLocalidad;
            IdProgramacion = dto.IdProgramacion;
            IdCategoriaPregunta = dto.IdCategoriaPregunta;
            Respuesta = dto.Respuesta;
            RespuestaAbierta = dto.RespuestaAbierta;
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
            sClass += IdProgramacion.ToString() + "|";
            sClass += IdCategoriaPregunta.ToString() + "|";
            sClass += Respuesta.ToString() + "|";
            // A null RespuestaAbierta concatenates as an empty string. Text containing a pipe
            // would add an extra segment to the line.
            sClass += RespuestaAbierta + "|";

            return sClass;
        }
    }
}
