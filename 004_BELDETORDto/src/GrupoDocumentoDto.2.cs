/*
 * Holds a document group's description and key as strings. It has a parameterless, a two-value and
 * a copying constructor and read-write properties. ToString writes the description, then the key,
 * each ending in a pipe, after the AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class GrupoDocumentoDto : AbstractDto
    {
        #region Propiedades
        /// <summary>
        /// Fields start as empty strings, so a default instance's getters never return null.
        /// </summary>
        private string sdescripcion = "";
        private string scveGrupoDocumento = "";
        #endregion Propiedades

        #region Constructors
        public GrupoDocumentoDto()
        {
            sdescripcion = "";
            scveGrupoDocumento = "";
        }

        public GrupoDocumentoDto(string sdescripcion, string scveGrupoDocumento)
        {
            this.sdescripcion = sdescripcion;
            this.scveGrupoDocumento = scveGrupoDocumento;
        }

        /// <summary>
        /// Reads dto's private fields directly; a null dto throws NullReferenceException. The base
        /// part is built fresh by AbstractDto's parameterless constructor.
        /// </summary>
        public GrupoDocumentoDto(GrupoDocumentoDto dto)
        {
            sdescripcion = dto.sdescripcion;
            scveGrupoDocumento = dto.scveGrupoDocumento;
        }
        #endregion Constructors

        #region Acceso a Foormulario

        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value;  }
        }

        public string sCveGrupoDocumento
        {
            get { return this.scveGrupoDocumento; }
            set { this.scveGrupoDocumento = value; }
        }
        #endregion Acceso a Foormulario


        /// <summary>
        /// For example, description "Actas" and key "D1" give the base text followed by
        /// "Actas|D1|".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.sDescripcion + "|";
            resul += this.sCveGrupoDocumento + "|";
            return resul;
        }
    }
}
