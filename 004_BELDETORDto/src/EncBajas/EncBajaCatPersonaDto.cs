/*
 * Holds only a byte key and a name, with no behavior.
 */
namespace BELDETOR.Dto.EncBajas
{
    public class EncBajaCatPersonaDto
    {
        public byte Id { get; set; }
        public string Nombre { get; set; }
    }
}
