/*
 * Represents one answer option with a key, a description text, a numeric value and a color string,
 * and writes it as a pipe-separated line. Objects start with empty strings and zero. They can be
 * built from all four values or copied from another instance, and they change through plain
 * get/set properties.
 */
using System;

namespace BELDETOR.Dto
{
    public class EvDRespuestaDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private String scveRespuesta = "";
        private String sdsRespuesta = "";
        /// <summary>
        /// The literal 0.0M keeps one decimal place, so a fresh instance prints its value as "0.0"
        /// rather than "0".
        /// </summary>
        private Decimal nvalorRespuesta = 0.0M;
        private String scolorRespuesta = "";
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public EvDRespuestaDto()
        {
        }
        
        /// <summary>
        /// Values are stored as passed, and the decimal keeps the caller's scale, so 1.50M later
        /// prints as "1.50".
        /// </summary>
        public EvDRespuestaDto(String scveRespuesta, String sdsRespuesta, Decimal nvalorRespuesta, String scolorRespuesta)
        {
            this.scveRespuesta = scveRespuesta;
            this.sdsRespuesta = sdsRespuesta;
            this.nvalorRespuesta = nvalorRespuesta;
            this.scolorRespuesta = scolorRespuesta;
        }
        
        /// <summary>
        /// All four members are value types or immutable strings, so the copy is independent; a
        /// null dto throws NullReferenceException.
        /// </summary>
        public EvDRespuestaDto(EvDRespuestaDto dto)
        {
            this.scveRespuesta = dto.scveRespuesta;
            this.sdsRespuesta = dto.sdsRespuesta;
            this.nvalorRespuesta = dto.nvalorRespuesta;
            this.scolorRespuesta = dto.scolorRespuesta;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public String sCveRespuesta
        {
            get { return scveRespuesta; }
            set { scveRespuesta = value; }
        }
        public String sDsRespuesta
        {
            get { return sdsRespuesta; }
            set { sdsRespuesta = value; }
        }
        public Decimal nValorRespuesta
        {
            get { return nvalorRespuesta; }
            set { nvalorRespuesta = value; }
        }
        public String sColorRespuesta
        {
            get { return scolorRespuesta; }
            set { scolorRespuesta = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // Decimal formatting follows the current culture, so the separator may be "." or ",".
            String sResultado = "";
            sResultado += base.ToString();
            sResultado += sCveRespuesta + "|";
            sResultado += sDsRespuesta + "|";
            sResultado += nValorRespuesta + "|";
            sResultado += sColorRespuesta + "|";
            return sResultado;
        }
    }
}
