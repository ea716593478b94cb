/*
 * Links a profile, a permission and a group by their three identifier strings. It is built empty,
 * from the three strings or by copying another instance. ToString appends the three values after
 * the base text, each followed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{  
    public class PrivilegioDto : AbstractDto
    {
            /// <summary>
            /// All three fields start as empty strings. The setters also accept null, which
            /// ToString then prints as nothing.
            /// </summary>
            private String soidPerfil = "";
            private String soidPermiso = "";
            private String soidGrupo = "";
            
            /**
             * Constructor por defecto de la clase PrivilegioDto
             */
            public PrivilegioDto()
            {
            }
            
            /**
             * Constructor de la clase PrivilegioDto
             * */
            public PrivilegioDto(
                System.String soidPerfil, 
                System.String soidPermiso, 
                System.String soidGrupo)
            {
                this.soidPerfil = soidPerfil;
                this.soidPermiso = soidPermiso;
                this.soidGrupo = soidGrupo;
            }

            public PrivilegioDto(PrivilegioDto dto)
            {
                this.soidPerfil = dto.soidPerfil;
                this.soidPermiso = dto.soidPermiso;
                this.soidGrupo = dto.soidGrupo;
            }

            public System.String sOIDPerfil
            {      
                get { return soidPerfil; }
                set { soidPerfil = value; }                
            }
            
            public System.String sOIDPermiso
            {      
                get { return soidPermiso; }
                set { soidPermiso = value; }                
            }
            
            public System.String sOIDGrupo
            {      
                get { return soidGrupo; }
                set { soidGrupo = value; }                
            }
            
            /// <summary>
            /// This class does not override StartNullDto, so whatever AbstractDto defines for it
            /// applies.
            /// </summary>
            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                cadena += this.sOIDPerfil + "|";
                cadena += this.sOIDPermiso + "|";
                cadena += this.sOIDGrupo + "|";
                

                return cadena;
            }
    }
}
