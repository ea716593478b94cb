/*
 * Holds one civil-status catalog entry, a description and a string clave, behind pass-through
 * properties. It has empty, parameter and copy constructors and a pipe-delimited ToString.
 */
namespace BELDETOR.Dto
{
    public class EstadoCivilDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla estadoscivil de BD
        private string sdescripcion = "";
        /// <summary>
        /// The clave is a string, not a number, and like the description it defaults to an empty
        /// string.
        /// </summary>
        private string scveEstadoCivil = "";
        #endregion

        #region Constructores
        public EstadoCivilDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="sdescripcion">Descripción</param>
        /// <param name="scveEstadoCivil">SCveEstadoCivil</param>
        public EstadoCivilDto(string sdescripcion, string scveEstadoCivil)
        {
            this.sdescripcion = sdescripcion;
            this.scveEstadoCivil = scveEstadoCivil;
        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto EstadoCivilDto a clonar</param>
        public EstadoCivilDto(EstadoCivilDto dto) 
        {
            // Both members are strings, so copying the references gives an independent copy; a
            // null dto throws NullReferenceException.
            this.sdescripcion = dto.sdescripcion;
            this.scveEstadoCivil = dto.scveEstadoCivil;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Descripción del estado civil.
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Clave del estado civil.
        /// </summary>
        public string sCveEstadoCivil
        {
            get { return this.scveEstadoCivil; }
            set { this.scveEstadoCivil = value; }
        }

        public override string ToString()
        {
            // The description comes first, then the clave, the reverse of the clave-first order in
            // EstadoContratoDto; "Soltero" with clave "S" gives the base text plus "Soltero|S|".
            string strInfo = "";
            strInfo += base.ToString(); 
            strInfo += this.sDescripcion  + "|";
            strInfo += this.sCveEstadoCivil + "|";

            return strInfo;
        }

        #endregion
    }
}
