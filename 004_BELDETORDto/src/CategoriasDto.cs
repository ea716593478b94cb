/*
 * Holds a nullable short key with a description, copies both field by field, writes them as
 * pipe-terminated text after the base text, and resets them in StartNullDto.
 */
using System;

namespace BELDETOR.Dto
{
    public class CategoriasDto : AbstractDto
    {

        private short? sicveCategoria = 0;
        private string sdescCategoria = "";

        public CategoriasDto()
        {
        }

        public CategoriasDto(short? sicveCategoria, string sdescCategoria)
        {
            this.sicveCategoria = sicveCategoria;
            this.sdescCategoria = sdescCategoria;
        }

        /// <summary>
        /// Reads dto's private fields directly, so dto must not be null.
        /// </summary>
        public CategoriasDto(CategoriasDto dto)
        {
            this.sicveCategoria = dto.sicveCategoria;
            this.sdescCategoria = dto.sdescCategoria;
        }

        //*******************get and sets

        public short? siCveCategoria
        {
            get { return sicveCategoria; }
            set { this.sicveCategoria = value; }
        }
        public string sDescCategoria
        {
            get { return sdescCategoria; }
            set { this.sdescCategoria = value; }
        }

        public override string ToString()
        {
            String lcCadena = "";
            lcCadena += base.ToString();
            // A null key or description concatenates as empty, so key 3 with description A gives
            // the base text plus 3|A|.
            lcCadena += this.siCveCategoria + "|";
            lcCadena += this.sDescCategoria + "|";
            return lcCadena;
        }
        /// <summary>
        /// Sets the key to 0 rather than null, while the description becomes null.
        /// </summary>
        public override void StartNullDto()
        {
            this.siCveCategoria = 0;
            this.sDescCategoria = null;
        }

    }
}
