/*
 * Carries three string values, sCveDiscapacidad, sCveGrupoDiscapacidad and sDescripcion, and
 * offers empty, parameterized and copy constructors.
 */
using System;

namespace BELDETOR.Dto
{
    public class DiscapacidadesDto : AbstractDto
    {
        /// <summary>
        /// Each backing field starts as an empty string, so an instance built with the empty
        /// constructor returns "" rather than null until a setter runs.
        /// </summary>
        private String scveDiscapacidad = "";
        private String scveGrupoDiscapacidad = "";
        private String sdescripcion = "";
        
        public DiscapacidadesDto()
        {
        }
        //constructor parametrizado
        public DiscapacidadesDto(String cveDiscapacidad, String cveGrupoDiscapacidad, String descripcion)
        {
            // Arguments go through the property setters unchanged, so a null argument is stored as
            // null.
            this.sCveDiscapacidad = cveDiscapacidad;
            this.sCveGrupoDiscapacidad = cveGrupoDiscapacidad;
            this.sDescripcion = descripcion;
        }
        //constructor de copia
        public DiscapacidadesDto(DiscapacidadesDto dto)
        {
            // Copies string references, which is enough because strings are immutable; a null dto
            // throws NullReferenceException.
            this.sCveDiscapacidad = dto.sCveDiscapacidad;
            this.sCveGrupoDiscapacidad = dto.sCveGrupoDiscapacidad;
            this.sDescripcion = dto.sDescripcion;
        }
        
       
        public String sCveDiscapacidad
        {
            get { return this.scveDiscapacidad; }
            set { this.scveDiscapacidad = value; }
        }
        public String sCveGrupoDiscapacidad
        {
            get { return this.scveGrupoDiscapacidad; }
            set { this.scveGrupoDiscapacidad = value; }
        }
        public String sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        
    }
}
