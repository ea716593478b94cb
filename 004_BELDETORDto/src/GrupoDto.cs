/*
 * Carries four strings, sOIDGrupo, sNombre, sRazonSocial and sOIDGrupoPadre, as a data object
 * built empty, from all four values in that order, or by copying another instance. Every value
 * starts as an empty string.
 */
namespace BELDETOR.Dto
{
	public class GrupoDto : AbstractDto
	{
        private string soidGrupo = "";
        private string snombre = "";
        private string srazonSocial = "";
        private string soidGrupoPadre = "";

        public GrupoDto() { }

        public GrupoDto(string soidGrupo, string snombre, string srazonSocial, string soidGrupoPadre)
        {
            this.soidGrupo = soidGrupo;
            this.snombre = snombre;
            this.srazonSocial = srazonSocial;
            this.soidGrupoPadre = soidGrupoPadre;
        }

        /// <summary>
        /// Copies the four strings field by field; strings are immutable, so later setting a
        /// property on either object does not show in the other.
        /// </summary>
        public GrupoDto(GrupoDto dto)
        {
            this.soidGrupo = dto.soidGrupo;
            this.snombre = dto.snombre;
            this.srazonSocial = dto.srazonSocial;
            this.soidGrupoPadre = dto.soidGrupoPadre;
        }

        public string sOIDGrupo
        {
            get { return this.soidGrupo; }
            set { this.soidGrupo = value;}
            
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
       /// Writes the base text, then the four values in declaration order, each closed by a pipe; a
       /// null value adds only its pipe, so sOIDGrupo "1" with a null sNombre gives "1||" for those
       /// two slots.
       /// </summary>
       public override string ToString()
       {
          string str = "";
          str += base.ToString();
          str = str + this.sOIDGrupo + "|";
          str = str + this.sNombre + "|";
          str = str + this.sRazonSocial + "|";
          return (str + this.sOIDGrupoPadre + "|");
       }
	}
}
