/*
 * Links a child's CURP to one disability: its key, its group key, a consecutive number and start
 * and end dates. The constructors fill it from six values or copy another instance; everything
 * else is plain get/set properties. It overrides neither ToString nor StartNullDto, so it uses
 * whatever AbstractDto provides for those.
 */
using System;

namespace BELDETOR.Dto
{
    public class DiscapacidadesNinoDto : AbstractDto
    {
            private string scveDiscapacidad = "";
            private String scveGrupoDiscapacidad = "";
            private String scURPNino = "";
            /// <summary>
            /// The consecutive number and both dates are not nullable, so they can never hold null;
            /// a missing value has to be shown some other way, such as 0 or a chosen date.
            /// </summary>
            private int iconsecutivo = 0;
            /// <summary>
            /// Each date initializer calls DateTime.Now on its own. On a default-built instance,
            /// start and end are both the construction time but may differ by a few ticks. Nothing
            /// here checks that the end comes after the start.
            /// </summary>
            private DateTime dfechainiciodiscapacidad = DateTime.Now;
            private DateTime dfechafindiscapacidad = DateTime.Now;
            
            /**
             * Constructor por defecto de la clase DiscapacidadesNinoDto
             */
            public DiscapacidadesNinoDto()
            {
            }
            
            /**
             * Constructor de la clase DiscapacidadesNinoDto
             * */
            public DiscapacidadesNinoDto(
                System.String cveDiscapacidad, 
                System.String cveGrupoDiscapacidad, 
                System.String cURPNino, 
                Int32 Consecutivo,
                DateTime FechaInicioDiscapacidad,
                DateTime FechaFinDiscapacidad)
            {
                // The three strings are set through their properties, while the other three values
                // are written straight to the fields; both paths end in the same plain fields.
                this.sCveDiscapacidad = cveDiscapacidad;
                this.sCveGrupoDiscapacidad = cveGrupoDiscapacidad;
                this.sCURPNino = cURPNino;
                this.iconsecutivo = Consecutivo;
                this.dfechainiciodiscapacidad = FechaInicioDiscapacidad;
                this.dfechafindiscapacidad = FechaFinDiscapacidad;
            }

            /// <summary>
            /// Reads the source's strings through its properties and the rest from its fields. A
            /// null argument throws NullReferenceException.
            /// </summary>
            public DiscapacidadesNinoDto(DiscapacidadesNinoDto dto)
            {
                this.sCveDiscapacidad = dto.sCveDiscapacidad;
                this.sCveGrupoDiscapacidad = dto.sCveGrupoDiscapacidad;
                this.sCURPNino = dto.sCURPNino;
                this.iconsecutivo = dto.iconsecutivo;
                this.dfechainiciodiscapacidad = dto.dfechainiciodiscapacidad;
                this.dfechafindiscapacidad = dto.dfechafindiscapacidad;
            }

            public System.String sCveDiscapacidad
            {      
                get { return scveDiscapacidad; }
                set { scveDiscapacidad = value; }                
            }
            
            public System.String sCveGrupoDiscapacidad
            {      
                get { return scveGrupoDiscapacidad; }
                set { scveGrupoDiscapacidad = value; }                
            }
            
            public System.String sCURPNino
            {      
                get { return scURPNino; }
                set { scURPNino = value; }                
            }
            
            public Int32 iConsecutivo
            {      
                get { return iconsecutivo; }
                set { iconsecutivo = value; }                
            }
            
            public DateTime dFechaInicioDiscapacidad
            {      
                get { return dfechainiciodiscapacidad; }
                set { dfechainiciodiscapacidad = value; }                
            }
            
            public DateTime dFechaFinDiscapacidad
            {
                get { return dfechafindiscapacidad; }
                set { dfechafindiscapacidad = value; }                
            }
    }
}
