/*
 * Describes a locality by its own key, the key of the delegation it belongs to, and a description,
 * all strings that start empty. The three-value constructor, the copy constructor and the setters
 * fill them, and ToString appends them in that order, each followed by "|".
 */
namespace BELDETOR.Dto
{
    public class LocalidadDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string scveLocalidad = "";
        /// <summary>
        /// Only the delegation key string is kept here; no delegation object is referenced.
        /// </summary>
        private string scveDelegacion = "";
        private string sdescripcion = "";
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public LocalidadDto() 
        {
        }
        
        /// <summary>
        /// Argument order is locality key, then delegation key, then description; swapping the two
        /// keys still compiles because all three are strings.
        /// </summary>
        public LocalidadDto(string scveLocalidad, string scveDelegacion, string sdescripcion) 
        {
            this.scveLocalidad = scveLocalidad;
            this.scveDelegacion = scveDelegacion;
            this.sdescripcion = sdescripcion;
        }
        
        /// <summary>
        /// A null dto throws NullReferenceException.
        /// </summary>
        public LocalidadDto(LocalidadDto dto) 
        {
            this.scveLocalidad = dto.scveLocalidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.sdescripcion = dto.sdescripcion;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public string sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }
        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // With keys "001" and "09" and description "Centro", the tail is "001|09|Centro|".
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += sCveLocalidad + "|";
            sResultado += sCveDelegacion + "|";
            sResultado += sDescripcion + "|";
            return sResultado;
        }
    }
}
