/*
 * Holds a locality key, a delegation key and a description as strings on a subclass of
 * AbstractDto. It is built empty, from values or by copying, and is rendered as pipe-delimited
 * text.
 */
namespace BELDETOR.Dto
{    public class LocalidadDto : AbstractDto {
        #region Atributos
        private string scveLocalidad="";
            private string scveDelegacion="";
            private string sdescripcion="";
        #endregion
        #region Contructores
        public LocalidadDto() {
        }

        /// <summary>
        /// Stores the arguments as given. A null argument stays null and later prints as an empty
        /// slot in ToString.
        /// </summary>
        public LocalidadDto(string scveLocalidad, string scveDelegacion, string sdescripcion) {
            this.scveLocalidad = scveLocalidad;
            this.scveDelegacion = scveDelegacion;
            this.sdescripcion = sdescripcion;
        }

        public LocalidadDto(LocalidadDto dto) {
            this.scveLocalidad = dto.scveLocalidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.sdescripcion = dto.sdescripcion;
        }
        #endregion
        #region Propiedades
        public string sCveLocalidad {
            get { return this.scveLocalidad; }
            set { this.scveLocalidad = value; }
        }
        public string sCveDelegacion {
            get { return this.scveDelegacion; }
            set { this.scveDelegacion = value; }
        }
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Produces the base text plus the locality key, delegation key and description, each
        /// followed by a pipe. For "01", "09" and "Centro" the tail is "01|09|Centro|".
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sCveLocalidad + "|";
            cla = cla + this.sCveDelegacion + "|";
            cla = cla + this.sDescripcion + "|";
            return cla;
        }
		#endregion
    }
}
