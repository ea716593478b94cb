/*
 * Wraps one OID string in a subclass of AbstractDto, with empty, value and copying constructors
 * and a ToString that appends the OID followed by a pipe.
 */
namespace BELDETOR.Dto
{
    public class OIDFactoryDto : AbstractDto {
        #region Atributos
        private string soid="";
        #endregion
        #region Contructores
        public OIDFactoryDto() {
        }

        public OIDFactoryDto(string soid) {
            this.soid = soid;
        }

        public OIDFactoryDto(OIDFactoryDto dto) {
            this.soid = dto.soid;
        }
        #endregion
        #region Propiedades
        public string sOID {
            get { return this.soid; }
            set { this.soid = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// OID "abc" gives the base text plus "abc|"; a null OID leaves only the pipe.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sOID + "|";
            return cla;
        }
		#endregion
    }
}
