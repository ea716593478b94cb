/*
 * Holds a short key and a description text, with no behavior.
 */
namespace BELDETOR.Dto.EncBajas
{
    public class EncBajaCatPreguntaDto
    {
        public short Id { get; set; }
        public string Descripcion { get; set; }
    }
}
