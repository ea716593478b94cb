/*
 * Links a key OID, a person OID and a key string in one mutable data object. The three
 * constructors build it empty (all strings ""), from values, or as a field-by-field copy of
 * another instance.
 */
namespace BELDETOR.Dto
{    public class LlaveroPersDto : AbstractDto {
        #region Atributos
        private string soidLlave="";
            private string soidPersona="";
            private string sllave="";
        #endregion
        #region Contructores
        public LlaveroPersDto() {
        }

        public LlaveroPersDto(string soidLlave, string soidPersona, string sllave) {
            this.soidLlave = soidLlave;
            this.soidPersona = soidPersona;
            this.sllave = sllave;
        }

        /// <summary>
        /// Copies the three string references. Strings are immutable, so later changes to either
        /// instance's properties do not affect the other.
        /// </summary>
        public LlaveroPersDto(LlaveroPersDto dto) {
            this.soidLlave = dto.soidLlave;
            this.soidPersona = dto.soidPersona;
            this.sllave = dto.sllave;
        }
        #endregion
        #region Propiedades
        public string sOIDLlave {
            get { return this.soidLlave; }
            set { this.soidLlave = value; }
        }
        public string sOIDPersona {
            get { return this.soidPersona; }
            set { this.soidPersona = value; }
        }
        public string sLlave {
            get { return this.sllave; }
            set { this.sllave = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Fields come out in declaration order after the base text, each closed by a pipe.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sOIDLlave + "|";
            cla = cla + this.sOIDPersona + "|";
            cla = cla + this.sLlave + "|";
            return cla;
        }
		#endregion
    }
}
