/*
 * Carries a description and a movement key as strings. It has empty, full and copying
 * constructors, and ToString joins the values with pipes after the base text.
 */
namespace BELDETOR.Dto
{    public class MovimientoSINDODto : AbstractDto {
        #region Atributos
        private string sdescripcion="";
            private string scveMovimiento="";
        #endregion
        #region Contructores
        public MovimientoSINDODto() {
        }

        /// <summary>
        /// Both parameters are strings in description-then-key order, so the compiler cannot catch
        /// them being swapped.
        /// </summary>
        public MovimientoSINDODto(string sdescripcion, string scveMovimiento) {
            this.sdescripcion = sdescripcion;
            this.scveMovimiento = scveMovimiento;
        }

        public MovimientoSINDODto(MovimientoSINDODto dto) {
            this.sdescripcion = dto.sdescripcion;
            this.scveMovimiento = dto.scveMovimiento;
        }
        #endregion
        #region Propiedades
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        public string sCveMovimiento {
            get { return this.scveMovimiento; }
            set { this.scveMovimiento = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Output is the description, then the key. With the default constructor both strings are
        /// empty and the tail is just "||".
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sDescripcion + "|";
            cla = cla + this.scveMovimiento + "|";
            return cla;
        }
		#endregion
    }
}
