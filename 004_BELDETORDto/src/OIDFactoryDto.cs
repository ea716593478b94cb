/*
 * Wraps a single object-identifier string. It starts empty, is set by the constructor or the
 * property, and ToString appends it with a trailing "|" to the base class text.
 */
using System;


namespace BELDETOR.Dto
{
    public class OIDFactoryDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string soid = "";
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public OIDFactoryDto()
        {
        }
        
        /// <summary>
        /// The value is stored unchecked, and a null value later prints as an empty field, giving
        /// just "|".
        /// </summary>
        public OIDFactoryDto(string soid)
        {
            this.soid = soid;
        }
        
        public OIDFactoryDto(OIDFactoryDto dto)
        {
            this.soid = dto.soid;
        }

        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public string sOID
        {
            get { return soid; }
            set { soid = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override String ToString()
        {
            // For an id "abc" the output is the base text followed by "abc|".
            String sResultado = "";
            sResultado += base.ToString();
            sResultado += sOID + "|";
            return sResultado;
        }
	
    }
}
