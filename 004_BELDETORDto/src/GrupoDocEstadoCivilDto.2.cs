/*
 * Pairs a document-group key with a civil-status key, both held as strings. It has a
 * parameterless, a two-value and a copying constructor, and read-write properties. ToString
 * appends both keys, pipe-terminated, to the AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class GrupoDocEstadoCivilDto : AbstractDto
    {
        #region "Atributos"
        /// <summary>
        /// Both keys default to empty strings, so a fresh instance's getters never return null
        /// until a setter or the two-value constructor stores one.
        /// </summary>
        private string scveGrupoDocumento = "";
        private string scveEstadoCivil = "";
        #endregion "Atributos"


        #region "Constructores"
        public GrupoDocEstadoCivilDto()
        {
            scveGrupoDocumento = "";
            scveEstadoCivil = "";

        }


        public GrupoDocEstadoCivilDto(string scveGrupoDocumento, string scveEstadoCivil)
        {
            this.scveGrupoDocumento = scveGrupoDocumento;
            this.scveEstadoCivil = scveEstadoCivil;
        }

        /// <summary>
        /// Copies dto's two private fields and throws NullReferenceException on a null dto. The
        /// base part comes from AbstractDto's parameterless constructor rather than from dto.
        /// </summary>
        public GrupoDocEstadoCivilDto(GrupoDocEstadoCivilDto dto)
        {
            scveGrupoDocumento = dto.scveGrupoDocumento;
            scveEstadoCivil = dto.scveEstadoCivil;
        }

 #endregion "Constructores"


        #region "ActionForm"


        public string sCveGrupoDocumento
        {
            get { return this.scveGrupoDocumento; }
            set { this.scveGrupoDocumento = value;  }
        }

        public string sCveEstadoCivil
        {
            get { return this.scveEstadoCivil; }
            set { this.scveEstadoCivil = value; }
        }
        #endregion "ActionForm"


        /// <summary>
        /// The document-group key comes before the civil-status key. For example, "A1" and "S" give
        /// the base text then "A1|S|".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.sCveGrupoDocumento + "|";
            resul += this.sCveEstadoCivil + "|";
            return resul;
        }
    }
}
