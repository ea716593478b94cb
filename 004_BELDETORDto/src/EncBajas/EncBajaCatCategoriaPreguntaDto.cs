/*
 * Joins four catalog entries by key. Each entry is kept both as a raw Id and as the referenced
 * DTO, and each key's type matches that DTO's Id: byte, or short for the question. Adds
 * Excluyente, Orden and TipoRespuesta values.
 */
namespace BELDETOR.Dto.EncBajas
{
    public class EncBajaCatCategoriaPreguntaDto
    {
        public int Id { get; set; }
        public byte IdCedula { get; set; }
        public EncBajaCatCedulaDto EncBajaCatCedula { get; set; }
        public byte IdCategoria { get; set; }
        public EncBajaCatCategoriaDto EncBajaCatCategoria { get; set; }
        public short IdPregunta { get; set; }
        public EncBajaCatPreguntaDto EncBajaCatPregunta { get; set; }
        public byte IdPersona { get; set; }
        public EncBajaCatPersonaDto EncBajaCatPersona { get; set; }
        public bool Excluyente { get; set; }
        public byte Orden { get; set; }
        public byte TipoRespuesta { get; set; }
    }
}
