/*
 * Holds a byte key, a name and an Activo flag, with no behavior.
 */
namespace BELDETOR.Dto.EncBajas
{
    public class EncBajaCatCedulaDto
    {
        public byte Id { get; set; }
        public string Nombre { get; set; }
        public bool Activo { get; set; }
    }
}
