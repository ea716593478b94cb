/*
 * Tracks one table-sending request: a consecutive number, a request id, a table name, a date and a
 * processed flag. It is built empty, from five values or by copying another instance. ToString
 * lists the five values after the base text with a pipe after each.
 */
using System;

namespace BELDETOR.Dto
{  
    public class RCG_TablaEnviaDto : AbstractDto
    {
            /// <summary>
            /// No field is nullable and there is no StartNullDto override, so an unset record shows
            /// 0, empty strings, the construction time and false.
            /// </summary>
            private int iconsecutivo = 0;
            private String sidSolicitud = "";
            private String stabla = "";
            private DateTime dfecha = DateTime.Now;
            private bool bprocesada = false;
            
            /**
             * Constructor por defecto de la clase RCG_TablaEnviaDto
             */
            public RCG_TablaEnviaDto()
            {
            }
            
            /**
             * Constructor de la clase RCG_TablaEnviaDto
             * */
            public RCG_TablaEnviaDto(
                Int32 iconsecutivo, 
                System.String sidSolicitud, 
                System.String stabla, 
                DateTime dfecha, 
                Boolean bprocesada)
            {
                this.iconsecutivo = iconsecutivo;
                this.sidSolicitud = sidSolicitud;
                this.stabla = stabla;
                this.dfecha = dfecha;
                this.bprocesada = bprocesada;
            }

            /// <summary>
            /// Copies each of the five fields directly. A null argument throws.
            /// </summary>
            public RCG_TablaEnviaDto(RCG_TablaEnviaDto dto)
            {
                this.iconsecutivo = dto.iconsecutivo;
                this.sidSolicitud = dto.sidSolicitud;
                this.stabla = dto.stabla;
                this.dfecha = dto.dfecha;
                this.bprocesada = dto.bprocesada;
            }

            public Int32 iConsecutivo
            {      
                get { return iconsecutivo; }
                set { iconsecutivo = value; }                
            }
            
            public System.String sIdSolicitud
            {      
                get { return sidSolicitud; }
                set { sidSolicitud = value; }                
            }
            
            public System.String sTabla
            {      
                get { return stabla; }
                set { stabla = value; }                
            }
            
            public DateTime dFecha
            {      
                get { return dfecha; }
                set { dfecha = value; }                
            }
            
            public bool bProcesada
            {      
                get { return bprocesada; }
                set { bprocesada = value; }                
            }
            
            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                cadena += this.iConsecutivo + "|";
                cadena += this.sIdSolicitud + "|";
                cadena += this.sTabla + "|";
                // The date is formatted with the current culture.
                cadena += this.dFecha + "|";
                // A bool prints as True or False, so a fresh instance ends its text with "False|".
                cadena += this.bProcesada + "|";
                

                return cadena;
            }
    }
}
