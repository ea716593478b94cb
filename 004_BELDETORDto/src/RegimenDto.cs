/*
 * Pairs a regime key with its description. It can be built empty, from the description and the
 * key, or as a copy. ToString adds both values after the base text, with a pipe after each.
 */
using System;

namespace BELDETOR.Dto
{  
    public class RegimenDto : AbstractDto
    {
            private String sdescripcion = "";
            /// <summary>
            /// The key is exposed through the property sRegimen, whose name differs from the
            /// field's.
            /// </summary>
            private String scveRegimen = "";
            
            /**
             * Constructor por defecto de la clase RegimenDto
             */
            public RegimenDto()
            {
            }
            
            /**
             * Constructor de la clase RegimenDto
             * */
            public RegimenDto(
                System.String sdescripcion, 
                System.String scveRegimen)
            {
                // The description comes first in the parameters; both are String, so swapping them
                // still compiles.
                this.sdescripcion = sdescripcion;
                this.scveRegimen = scveRegimen;
            }

            public RegimenDto(RegimenDto dto)
            {
                this.sdescripcion = dto.sdescripcion;
                this.scveRegimen = dto.scveRegimen;
            }

            public System.String sDescripcion
            {      
                get { return sdescripcion; }
                set { sdescripcion = value; }                
            }
            
            public System.String sRegimen
            {      
                get { return scveRegimen; }
                set { scveRegimen = value; }                
            }
            
            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                cadena += this.sDescripcion + "|";
                cadena += this.sRegimen + "|";
                

                return cadena;
            }
    }
}
