/*
 * Holds one delegación record as three strings: a description, a clave and a short description.
 * Each string sits in a private field behind a pass-through property. Instances come from the
 * empty constructor, the three-argument constructor, or the copy constructor that takes another
 * instance's values.
 */
namespace BELDETOR.Dto
{
    public class DelegacionDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla delegaciones de BD
        /// <summary>
        /// Each backing field starts as an empty string, so a default-constructed instance returns
        /// "" rather than null until a caller assigns null explicitly.
        /// </summary>
        private string sdescripcion = "";
        private string scveDelegacion = "";
        private string sdescripcionCorta = "";
        #endregion

        #region Constructores
        public DelegacionDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="descripcion">Descripcion</param>
        /// <param name="cveDelegacion">CveDelegacion</param>
        /// <param name="descripcionCorta">DescripcionCorta</param>
        public DelegacionDto(string descripcion, string cveDelegacion, string descripcionCorta)
        {
            this.sDescripcion = descripcion;
            this.sCveDelegacion = cveDelegacion;
            this.sDescripcionCorta = descripcionCorta;
        }

        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DelegacionDto a clonar</param>
        public DelegacionDto(DelegacionDto dto)
        {
            // Copies through the properties; all three values are strings, so later changes to
            // either instance do not affect the other. A null dto throws NullReferenceException on
            // the first line.
            this.sDescripcion = dto.sDescripcion;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sDescripcionCorta = dto.sDescripcionCorta;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Descripción de la delegación
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Clave 
        /// </summary>
        public string sCveDelegacion
        {
            get { return this.scveDelegacion; }
            set { this.scveDelegacion = value; }
        }

        public string sDescripcionCorta
        {
            get { return this.sdescripcionCorta; }
            set { this.sdescripcionCorta = value; }
        }

        #endregion
    }
}
