/*
 * Stores a description string and a key string named sCveMotivoBaja on a subclass of AbstractDto.
 * It is built empty, from both values or as a copy, and is printed as pipe-delimited text.
 */
namespace BELDETOR.Dto
{    public class MotivoBajaDto : AbstractDto {
        #region Atributos
        private string sdescripcion="";
            private string scveMotivoBaja="";
        #endregion
        #region Contructores
        public MotivoBajaDto() {
        }

        /// <summary>
        /// The argument order is description, then key. Swapping them compiles silently, since both
        /// are strings.
        /// </summary>
        public MotivoBajaDto(string sdescripcion, string scveMotivoBaja) {
            this.sdescripcion = sdescripcion;
            this.scveMotivoBaja = scveMotivoBaja;
        }

        public MotivoBajaDto(MotivoBajaDto dto) {
            this.sdescripcion = dto.sdescripcion;
            this.scveMotivoBaja = dto.scveMotivoBaja;
        }
        #endregion
        #region Propiedades
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        public string sCveMotivoBaja {
            get { return this.scveMotivoBaja; }
            set { this.scveMotivoBaja = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Description "x" with key "07" gives the base text plus "x|07|". The empty strings left
        /// by the default constructor give just "||".
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sDescripcion + "|";
            cla = cla + this.sCveMotivoBaja + "|";
            return cla;
        }
		#endregion
    }
}
