/*
 * Holds a nullable short key, siCveIdioma, and a description, with copying, pipe-separated text
 * and a reset through StartNullDto.
 */
using System;

namespace BELDETOR.Dto
{
    public class IdiomasDto : AbstractDto
    {
        private short? sicveIdioma = 0;
        private String sdescripcion = "";

        public IdiomasDto() { }

        public IdiomasDto(short? sicveIdioma, String sdescripcion)
        {
            this.siCveIdioma = sicveIdioma;
            this.sDescripcion = sdescripcion;
        }

        public IdiomasDto(IdiomasDto dto)
        {
            this.siCveIdioma = dto.sicveIdioma;
            this.sDescripcion = dto.sdescripcion;
        }

        public short? siCveIdioma
        {
            get { return sicveIdioma; }
            set { sicveIdioma = value; }
        }

        public String sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        public override string ToString()
        {
            String cadena = "";
            
            cadena += base.ToString();
            // A null key prints as empty text, so a null key with description X gives "|X|".
            cadena += this.sicveIdioma + "|";
            cadena += this.sDescripcion + "|";
            return cadena;
        }

        /// <summary>
        /// Resets the key to 0, not null, and only the description to null. ToString then gives the
        /// base text plus "0||".
        /// </summary>
        public override void StartNullDto()
        {
            this.siCveIdioma = 0;
            this.sDescripcion = null;
        }
    }
}
