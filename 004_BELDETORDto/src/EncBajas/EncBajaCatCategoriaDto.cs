/*
 * Carries a byte key, a name and a byte ordering value, with no behavior.
 */
namespace BELDETOR.Dto.EncBajas
{
    public class EncBajaCatCategoriaDto
    {
        public byte Id { get; set; }
        public string Nombre { get; set; }
        public byte Orden { get; set; }
    }
}
