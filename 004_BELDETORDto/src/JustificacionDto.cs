/*
 * Records a justification note for a child: an entry month string, the CURP, a date and free-text
 * observations. It can be built empty, from four values, or as a field-by-field copy. ToString
 * appends the four values after the base text with a pipe after each, and StartNullDto sets all
 * four to null.
 */
using System;

namespace BELDETOR.Dto
{  
    public class JustificacionDto : AbstractDto
    {
            private String smesIngreso = "";
            private String scurpNino = "";
            /// <summary>
            /// Starts at the local time of construction; the four-value constructor replaces it
            /// with a date that is never null.
            /// </summary>
            private DateTime? dfecha = DateTime.Now;
            private String sobservaciones = "";
            
            /**
             * Constructor por defecto de la clase JustificacionDto
             */
            public JustificacionDto()
            {
            }
            
            /**
             * Constructor de la clase JustificacionDto
             * */
            public JustificacionDto(
                System.String smesIngreso, 
                System.String scurpNino, 
                DateTime dfecha, 
                System.String sobservaciones)
            {
                this.smesIngreso = smesIngreso;
                this.scurpNino = scurpNino;
                this.dfecha = dfecha;
                this.sobservaciones = sobservaciones;
            }

            public JustificacionDto(JustificacionDto dto)
            {
                this.smesIngreso = dto.smesIngreso;
                this.scurpNino = dto.scurpNino;
                this.dfecha = dto.dfecha;
                this.sobservaciones = dto.sobservaciones;
            }

            public System.String sMesIngreso
            {      
                get { return smesIngreso; }
                set { smesIngreso = value; }                
            }
            
            public System.String sCURPNino
            {      
                get { return scurpNino; }
                set { scurpNino = value; }                
            }
            
            public DateTime? dFecha
            {      
                get { return dfecha; }
                set { dfecha = value; }                
            }
            
            public System.String sObservaciones
            {      
                get { return sobservaciones; }
                set { sobservaciones = value; }                
            }
            
            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                cadena += this.sMesIngreso + "|";
                cadena += this.sCURPNino + "|";
                // The nullable date prints in the current culture, or as nothing once StartNullDto
                // has cleared it. In that case the whole appended part is "||||".
                cadena += this.dFecha + "|";
                cadena += this.sObservaciones + "|";
                

                return cadena;
            }
            
            /// <summary>
            /// After this call only the setters can give the fields values again; the defaults of
            /// empty strings and the current date are not restored.
            /// </summary>
            override public void StartNullDto()
           {
                     this.sMesIngreso = null;
                     this.sCURPNino = null;
                     this.dFecha = null;
                     this.sObservaciones = null;
           }
    }
}
