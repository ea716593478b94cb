/*
 * Pairs an OID string with a description in a mutable subclass of AbstractDto. It offers empty,
 * full and copying constructors and a pipe-delimited ToString.
 */
namespace BELDETOR.Dto
{    public class LlaveDto : AbstractDto {
        #region Atributos
        private string soidLlave="";
            private string sdescripcion="";
        #endregion
        #region Contructores
        public LlaveDto() {
        }

        public LlaveDto(string soidLlave, string sdescripcion) {
            this.soidLlave = soidLlave;
            this.sdescripcion = sdescripcion;
        }

        public LlaveDto(LlaveDto dto) {
            this.soidLlave = dto.soidLlave;
            this.sdescripcion = dto.sdescripcion;
        }
        #endregion
        #region Propiedades
        public string sOIDLlave {
            get { return this.soidLlave; }
            set { this.soidLlave = value; }
        }
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Returns the base text, then each field followed by a pipe, so OID "A1" with description
        /// "x" gives the base text plus "A1|x|". A null field leaves an empty slot between pipes.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sOIDLlave + "|";
            cla = cla + this.sDescripcion + "|";
            return cla;
        }
		#endregion
    }
}
