/*
 * Holds a group's identifier, name, business name and a second identifier field, all as strings.
 * Instances are built empty, from four values, or by copying another instance, and properties
 * expose each field. ToString appends the four values in declaration order, each ending in a pipe,
 * to the AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class GrupoDto : AbstractDto
    {
        /// <summary>
        /// All four fields start as empty strings, so getters on a default instance return ""
        /// rather than null.
        /// </summary>
        private string soidGrupo = "";
        private string snombre = "";
        private string srazonSocial = "";
        private string soidGrupoPadre = "";

        #region constructor
        public GrupoDto()
        {
            soidGrupo = "";
            snombre = "";
            srazonSocial = "";
            soidGrupoPadre = "";
        }

        /// <summary>
        /// Parameter order is identifier, name, business name, then soidGrupoPadre. Swapping two
        /// string arguments compiles without error and silently stores them in the wrong fields.
        /// </summary>
        public GrupoDto(string soidGrupo, string snombre, string srazonSocial, string soidGrupoPadre)
        {
            this.soidGrupo = soidGrupo;
            this.snombre = snombre;
            this.srazonSocial = srazonSocial;
            this.soidGrupoPadre = soidGrupoPadre;
        }

        /// <summary>
        /// Copies all four private fields from dto. A null dto throws NullReferenceException, and
        /// AbstractDto state comes from its parameterless constructor.
        /// </summary>
        public GrupoDto(GrupoDto dto)
        {
            soidGrupo = dto.soidGrupo;
            snombre = dto.snombre;
            srazonSocial = dto.srazonSocial;
            soidGrupoPadre = dto.soidGrupoPadre;
        }
        #endregion constructor



        public string sOIDGrupo
        {
            get { return this.soidGrupo; }
            set { this.soidGrupo = value;  }
        }

        public string sNombre
        {
            get { return this.snombre; }
            set { this.snombre = value; }
        }

        public string sRazonSocial
        {
            get { return this.srazonSocial; }
            set { this.srazonSocial = value; }
        }

        public string sOIDGrupoPadre
        {
            get { return this.soidGrupoPadre; }
            set { this.soidGrupoPadre = value; }
        }


        /// <summary>
        /// For example, "10", "Norte", "Norte SA" and "1" give the base text followed by
        /// "10|Norte|Norte SA|1|". An empty sOIDGrupoPadre leaves a bare trailing pipe.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.sOIDGrupo + "|";
            resul += this.sNombre + "|";
            resul += this.sRazonSocial + "|";
            resul += this.sOIDGrupoPadre + "|";
            return resul;
        }
    }
}
