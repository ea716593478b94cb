/*
 * Holds a description and a string key, with parameterless, positional and copy constructors.
 * ToString appends both values after the base text, each followed by "|".
 */
namespace BELDETOR.Dto
{
    public class TipoBajaDto : AbstractDto
    {
        private string sdescripcion = "";
        private string scveTipoBaja = "";

        public TipoBajaDto()
        {

        }

        /// <summary>
        /// The description comes first and the key second, the same order ToString uses. Both are
        /// strings, so swapped arguments compile without error.
        /// </summary>
        public TipoBajaDto(string sdescripcion,
            string scveTipoBaja)
        {
            this.sdescripcion = sdescripcion;
            this.scveTipoBaja = scveTipoBaja;
        }
        public TipoBajaDto(TipoBajaDto dto)
        {

            this.sdescripcion = dto.sdescripcion;
            this.scveTipoBaja = dto.scveTipoBaja;
        }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        public string sCveTipoBaja { get { return scveTipoBaja; } set { scveTipoBaja = value; } }
        /// <summary>
        /// For example, "D" and "K" give the base text, then "D|K|". A null value prints as an
        /// empty segment.
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += this.sDescripcion + "|";
            cadena += this.sCveTipoBaja + "|";
            return cadena;
        }
    }
}
