/*
 * Holds one log entry for a send as six nullable values: an id, a timestamp, a month-info string,
 * a document type, a folio and a status. Instances are built empty, from all six values, or by
 * copying another instance field by field. ToString appends the values after the base class text,
 * each followed by a pipe. StartNullDto sets every property to null.
 */
using System;

namespace BELDETOR.Dto
{  
    public class BitacoraEnviosDto : AbstractDto
    {
            /// <summary>
            /// The defaults are not null (zero, the clock reading at construction, empty strings),
            /// so a newly built DTO differs from one that has gone through StartNullDto, which
            /// nulls these same fields.
            /// </summary>
            private int? iid_bitacora = 0;
            /// <summary>
            /// DateTime.Now is read in local time each time an instance is constructed, not once
            /// for the whole class.
            /// </summary>
            private DateTime? dfecha_envio = DateTime.Now;
            private String smesinfo = "";
            private String stipodocumento = "";
            private String sfolio = "";
            private int? iestatus = 0;
            
            /**
             * Constructor por defecto de la clase BitacoraEnviosDto
             */
            public BitacoraEnviosDto()
            {
            }
            
            /**
             * Constructor de la clase BitacoraEnviosDto
             * */
            public BitacoraEnviosDto(
                Int32 iid_bitacora, 
                DateTime dfecha_envio, 
                System.String smesinfo, 
                System.String stipodocumento, 
                System.String sfolio, 
                Int32 iestatus)
            {
                this.iid_bitacora = iid_bitacora;
                this.dfecha_envio = dfecha_envio;
                this.smesinfo = smesinfo;
                this.stipodocumento = stipodocumento;
                this.sfolio = sfolio;
                this.iestatus = iestatus;
            }

            /// <summary>
            /// Copies all six fields. The copy shares the strings, which is harmless because .NET
            /// strings are immutable. A null argument throws NullReferenceException when the first
            /// field is read.
            /// </summary>
            public BitacoraEnviosDto(BitacoraEnviosDto dto)
            {
                this.iid_bitacora = dto.iid_bitacora;
                this.dfecha_envio = dto.dfecha_envio;
                this.smesinfo = dto.smesinfo;
                this.stipodocumento = dto.stipodocumento;
                this.sfolio = dto.sfolio;
                this.iestatus = dto.iestatus;
            }

            public Int32? iID_Bitacora
            {      
                get { return iid_bitacora; }
                set { iid_bitacora = value; }                
            }
            
            public DateTime? dFecha_Envio
            {      
                get { return dfecha_envio; }
                set { dfecha_envio = value; }                
            }
            
            public System.String sMesInfo
            {      
                get { return smesinfo; }
                set { smesinfo = value; }                
            }
            
            public System.String sTipoDocumento
            {      
                get { return stipodocumento; }
                set { stipodocumento = value; }                
            }
            
            public System.String sFolio
            {      
                get { return sfolio; }
                set { sfolio = value; }                
            }
            
            public Int32? iEstatus
            {      
                get { return iestatus; }
                set { iestatus = value; }                
            }
            
            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                // A null nullable value is concatenated as an empty string. After StartNullDto,
                // the text appended after the base part is therefore just "||||||".
                cadena += this.iID_Bitacora + "|";
                // The date is formatted with the current culture, so this part of the text depends
                // on the machine's settings.
                cadena += this.dFecha_Envio + "|";
                cadena += this.sMesInfo + "|";
                cadena += this.sTipoDocumento + "|";
                cadena += this.sFolio + "|";
                cadena += this.iEstatus + "|";
                

                return cadena;
            }
            
            override public void StartNullDto()
           {
                     this.iID_Bitacora = null;
                     this.dFecha_Envio = null;
                     this.sMesInfo = null;
                     this.sTipoDocumento = null;
                     this.sFolio = null;
                     this.iEstatus = null;
           }
    }
}
