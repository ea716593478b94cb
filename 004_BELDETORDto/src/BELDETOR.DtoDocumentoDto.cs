namespace BELDETOR.Dto
{
    /// <summary>
    /// Catalogue entry for a document type, keyed by document and group keys.
    /// </summary>
    public class DocumentoDto : AbstractDto
    {

        #region Variables privadas correspondientes a los campos de la tabla documentos de BD
        private string scveDocumento = "";
        private string scveGrupoDocumento = "";
        private string sdescripcion = "";
        /// <summary>
        /// Nullable flag defaulting to false; null is a third state separate from false and
        /// survives copying and construction.
        /// </summary>
        private bool? bdiscapacidad = false;
        #endregion

        #region Constructores
        public DocumentoDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="cveDocumento">cveDocumento</param>
        /// <param name="cveGrupoDocumento">cveGrupoDocumento</param>
        /// <param name="descripcion">Descripcion</param>
        /// <param name="bdiscapacidad">bDiscapacidad</param>
        public DocumentoDto(string cveDocumento, string cveGrupoDocumento, string descripcion, bool? bdiscapacidad)
        {
            // Values pass through the properties unchanged, so a null flag argument remains null.
            this.sCveDocumento = cveDocumento;
            this.sCveGrupoDocumento = cveGrupoDocumento;
            this.sDescripcion = descripcion;
            this.bDiscapacidad = bdiscapacidad;
        }

        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DocumentoDto a clonar</param>
        public DocumentoDto(DocumentoDto dto) 
        {
            // Copy constructor; a null dto throws NullReferenceException.
            this.sCveDocumento = dto.sCveDocumento;
            this.sCveGrupoDocumento = dto.sCveGrupoDocumento;
            this.sDescripcion = dto.sDescripcion;
            this.bDiscapacidad = dto.bDiscapacidad;
        }
        #endregion


        #region Propiedades
        /// <summary>
        /// Campo que se usa para almacenar la clave del docuemento
        /// </summary>
        public string sCveDocumento
        {
            get { return this.scveDocumento; }
            set { this.scveDocumento = value; }
        }

        /// <summary>
        /// Campo que se usa para almacenar la clave del grupo de documentos
        /// </summary>
        public string sCveGrupoDocumento
        {
            get { return this.scveGrupoDocumento; }
            set { this.scveGrupoDocumento = value; }
        }

        /// <summary>
        /// Campo que se usa para almacenar la dercipción  de los docuemntos
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Campo que se usa para indicar si es un docuemnto de discapacidad
        /// </summary>
        public bool? bDiscapacidad
        {
            get { return this.bdiscapacidad; }
            set { this.bdiscapacidad = value; }
        }
        #endregion

    }
}
