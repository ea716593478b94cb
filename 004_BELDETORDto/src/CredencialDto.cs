/*
 * Carries one credential record: a CURP string, a short folio, an issue date, a printable flag,
 * status and person-type keys, a credential number and a photo as raw bytes. Values arrive through
 * the eight-value constructor, a copy constructor or the setters. ToString flattens them into
 * pipe-separated text after the base text, and StartNullDto sets all eight properties to null.
 */
using System;

namespace BELDETOR.Dto
{  
    public class CredencialDto : AbstractDto
    {
            private String scurpNino = "";
            private Int16? sifolio = 0;
            private DateTime? dfechaEmision = DateTime.Now;
            /// <summary>
            /// Unlike the other nullable fields, this flag has no initializer, so it starts null
            /// rather than false.
            /// </summary>
            private bool? bpuedeImprimirse;
            private Int16? icveEstatus = 0;
            private Int16? icveTipoPersona = 0;
            private Int32? inumeroCredencial = 0;
            /// <summary>
            /// The photo bytes are null by default, so readers must check for null before using the
            /// array.
            /// </summary>
            private byte[] btfoto = null;
            
            /**
             * Constructor por defecto de la clase CredencialDto
             */
            public CredencialDto()
            {
            }
            
            /**
             * Constructor de la clase CredencialDto
             * */
            public CredencialDto(
                System.String scurpNino, 
                Int16 sifolio, 
                System.DateTime dfechaEmision, 
                bool bpuedeImprimirse, 
                Int16 icveEstatus, 
                Int16 icveTipoPersona, 
                Int32 inumeroCredencial,
                 byte[] btfoto            
                 )
            {
                this.scurpNino = scurpNino;
                this.sifolio = sifolio;
                this.dfechaEmision = dfechaEmision;
                // The non-nullable bool parameter is stored in a bool? field, so after this
                // constructor the flag is always True or False until StartNullDto clears it.
                this.bpuedeImprimirse = bpuedeImprimirse;
                this.icveEstatus = icveEstatus;
                this.icveTipoPersona = icveTipoPersona;
                this.inumeroCredencial = inumeroCredencial;
                this.btfoto = btfoto;
            }

            /// <summary>
            /// Assigning an array copies only the reference. Both DTOs then point to the same byte
            /// array, so writing into its elements changes the photo of both, while giving btFoto a
            /// new array on one leaves the other unchanged. A null argument throws on the first
            /// field read.
            /// </summary>
            public CredencialDto(CredencialDto dto)
            {
                this.scurpNino = dto.scurpNino;
                this.sifolio = dto.sifolio;
                this.dfechaEmision = dto.dfechaEmision;
                this.bpuedeImprimirse = dto.bpuedeImprimirse;
                this.icveEstatus = dto.icveEstatus;
                this.icveTipoPersona = dto.icveTipoPersona;
                this.inumeroCredencial = dto.inumeroCredencial;
                this.btfoto = dto.btfoto;
            }

            public System.String sCURPNino
            {      
                get { return scurpNino; }
                set { scurpNino = value; }                
            }
            
            public Int16? siFolio
            {      
                get { return sifolio; }
                set { sifolio = value; }                
            }
            
            public DateTime? dFechaEmision
            {      
                get { return dfechaEmision; }
                set { dfechaEmision = value; }                
            }
            
            public Boolean? bPuedeImprimirse
            {      
                get { return bpuedeImprimirse; }
                set { bpuedeImprimirse = value; }                
            }
            
            public Int16? iCveEstatus
            {      
                get { return icveEstatus; }
                set { icveEstatus = value; }                
            }
            
            public Int16? iCveTipoPersona
            {      
                get { return icveTipoPersona; }
                set { icveTipoPersona = value; }                
            }
            
            public Int32? iNumeroCredencial
            {      
                get { return inumeroCredencial; }
                set { inumeroCredencial = value; }                
            }

            public byte[] btFoto
            {
                get { return btfoto; }
                set { btfoto = value; }
            }

            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                cadena += this.sCURPNino + "|";
                cadena += this.siFolio + "|";
                cadena += this.dFechaEmision + "|";
                // A bool? prints as True or False, or as nothing when it is null.
                cadena += this.bPuedeImprimirse + "|";
                cadena += this.iCveEstatus + "|";
                cadena += this.iCveTipoPersona + "|";
                cadena += this.iNumeroCredencial + "|";
                // A byte array does not override ToString, so this appends the type name
                // System.Byte[] (or nothing when it is null), never the photo contents.
                cadena += this.btFoto + "|";

                return cadena;
            }

            /// <summary>
            /// Afterwards every value is null, including the date and the flag, which the field
            /// initializers had set to non-null defaults.
            /// </summary>
            override public void StartNullDto()
            {
                     this.sCURPNino = null;
                     this.siFolio = null;
                     this.dFechaEmision = null;
                     this.bPuedeImprimirse = null;
                     this.iCveEstatus = null;
                     this.iCveTipoPersona = null;
                     this.iNumeroCredencial = null;
                     this.btFoto = null;
            }
    }
}
