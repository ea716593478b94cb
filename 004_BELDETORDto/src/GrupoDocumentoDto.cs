using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Document-group catalogue entry with a string key and a description. Both start as "".
    /// </summary>
    public class GrupoDocumentoDto : AbstractDto
    {

        #region Atributos

        private string sdescripcion = "";

        private string scveGrupoDocumento = "";

        #endregion Atributos

        #region Constructores

        /// <summary>
        /// Constructor de la clase vacio
        /// </summary>
        public GrupoDocumentoDto()
        { }


        /// <summary>
        /// Constructor de la clase
        /// </summary>
        public GrupoDocumentoDto(string sdescripcion, string scveGrupoDocumento)
        {
            // The description is the first argument and the key the second. Both are strings, so
            // swapped arguments still compile and are stored in the wrong fields.
            this.sdescripcion = sdescripcion;
            this.scveGrupoDocumento = scveGrupoDocumento;
        }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public GrupoDocumentoDto(GrupoDocumentoDto dto)
        {
            // Both fields are strings and immutable, so the copy is independent of the source.
            this.sdescripcion = dto.sdescripcion;
            this.scveGrupoDocumento = dto.scveGrupoDocumento;
        }

        #endregion Constructores

        #region Propiedades

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescripcion
        /// </summary>
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCveGrupoDocumento
        /// </summary>
        public string sCveGrupoDocumento
        {
            get { return scveGrupoDocumento; }
            set { this.scveGrupoDocumento = value; }
        }

        #endregion Propiedades

        #region Metodos

        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override String ToString()
        {
            String result = "";
            result += base.ToString();
            // Prints the description before the key, matching the constructor order. For example,
            // "Identificación|G1|" follows the base text.
            result += this.sDescripcion + "|";
            result += this.sCveGrupoDocumento + "|";
            return result;
        }

        #endregion Metodos
    }
}
