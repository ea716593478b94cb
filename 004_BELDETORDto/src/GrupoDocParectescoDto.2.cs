/*
 * Pairs a document-group key with a kinship key, both strings. It offers parameterless, two-value
 * and copying constructors plus read-write properties. ToString appends the two keys, each ending
 * in a pipe, after the AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class GrupoDocParectescoDto : AbstractDto
    {
        #region "Atributos"
        /// <summary>
        /// Both keys start as empty strings, so getters return "" rather than null on a default
        /// instance.
        /// </summary>
        private string scveGrupoDocumento = "";
        private string scveParentesco = "";
        #endregion "Atributos"


        #region "Constructores"
        public GrupoDocParectescoDto()
        {
            scveGrupoDocumento = "";
            scveParentesco = "";

        }


        public GrupoDocParectescoDto(string scveGrupoDocumento, string scveParentesco)
        {
            this.scveGrupoDocumento = scveGrupoDocumento;
            this.scveParentesco = scveParentesco;
        }

        /// <summary>
        /// Copies the two private fields from dto, so a null dto throws NullReferenceException.
        /// AbstractDto state is not copied; its parameterless constructor builds it.
        /// </summary>
        public GrupoDocParectescoDto(GrupoDocParectescoDto dto)
        {
            scveGrupoDocumento = dto.scveGrupoDocumento;
            scveParentesco = dto.scveParentesco;
        }

 #endregion "Constructores"


        #region "ActionForm"


        public string  sCveGrupoDocumento
        {
            get { return this.scveGrupoDocumento; }
            set { this.scveGrupoDocumento = value;  }
        }

        public string sCveParentesco
        {
            get { return this.scveParentesco; }
            set { this.scveParentesco = value; }
        }
        #endregion "ActionForm"

        /// <summary>
        /// The document-group key is written first. For example, "A1" and "03" give the base text
        /// then "A1|03|".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.sCveGrupoDocumento + "|";
            resul += this.sCveParentesco + "|";
            return resul;
        }
    }
}
