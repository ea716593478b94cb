/*
 * Pairs an sOIDPermiso string with a name string in a mutable subclass of AbstractDto, built
 * empty, from values or as a copy.
 */
namespace BELDETOR.Dto
{    public class PantallaDto : AbstractDto {
        #region Atributos
        private string soidPermiso="";
            private string snombre="";
        #endregion
        #region Contructores
        public PantallaDto() {
        }

        /// <summary>
        /// The permission OID comes first, then the name. Both are strings, so a swapped call still
        /// compiles.
        /// </summary>
        public PantallaDto(string soidPermiso, string snombre) {
            this.soidPermiso = soidPermiso;
            this.snombre = snombre;
        }

        public PantallaDto(PantallaDto dto) {
            this.soidPermiso = dto.soidPermiso;
            this.snombre = dto.snombre;
        }
        #endregion
        #region Propiedades
        public string sOIDPermiso {
            get { return this.soidPermiso; }
            set { this.soidPermiso = value; }
        }
        public string sNombre {
            get { return this.snombre; }
            set { this.snombre = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// OID "P1" with name "Inicio" gives the base text plus "P1|Inicio|".
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sOIDPermiso + "|";
            cla = cla + this.sNombre + "|";
            return cla;
        }
		#endregion
    }
}
