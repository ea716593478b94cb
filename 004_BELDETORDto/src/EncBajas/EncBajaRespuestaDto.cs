/*
 * Stores one answer: int keys for a programming record and a category-question, each paired with
 * its DTO, plus a nullable yes/no value, free text and an Enviar flag.
 */
namespace BELDETOR.Dto.EncBajas
{
    public class EncBajaRespuestaDto
    {
        public int IdProgramacion { get; set; }
        public EncBajaProgramacionDto EncBajaProgramacion { get; set; }
        public int IdCategoriaPregunta { get; set; }
        public EncBajaCatCategoriaPreguntaDto EncBajaCatCategoriaPregunta { get; set; }
        public bool? Respuesta { get; set; }
        public string RespuestaAbierta { get; set; }
        public bool Enviar { get; set; }
    }
}
