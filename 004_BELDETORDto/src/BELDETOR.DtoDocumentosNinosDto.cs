namespace BELDETOR.Dto
{
    /// <summary>
    /// Associates one document type with one child by CURP; it carries no date or status.
    /// </summary>
    public class DocumentosNinosDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla documentos_ninos de BD
        private string scveDocumento = "";
        private string scveGrupoDocumento = "";
        private string scURPNino = "";
        #endregion

        #region Constructores
        public DocumentosNinosDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="cveDocumento">cveDocumento</param>
        /// <param name="cveGrupoDocumento">cveGrupoDocumento</param>
        /// <param name="CURPNino">CURPNino</param>
        public DocumentosNinosDto(string cveDocumento, string cveGrupoDocumento, string CURPNino)
        {
            this.sCveDocumento = cveDocumento;
            this.sCveGrupoDocumento = cveGrupoDocumento;
            this.sCURPNino = CURPNino;
        }

        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DocumentosNinosDto a clonar</param>
        public DocumentosNinosDto(DocumentosNinosDto dto) 
        {
            // Reads the source's backing field here and its properties for the others; each
            // property returns its field unchanged, so the result is the same.
            this.sCveDocumento = dto.scveDocumento;
            this.sCveGrupoDocumento = dto.sCveGrupoDocumento;
            this.sCURPNino = dto.sCURPNino;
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
        /// Campo que se usa para almacenar el curp del niño
        /// </summary>
        public string sCURPNino
        {
            get { return this.scURPNino; }
            set { this.scURPNino = value; }
        }
        #endregion

    }
}
