/*
 * Pairs a description with a modality key string in a mutable subclass of AbstractDto. The
 * constructors start empty, take both values, or copy another instance.
 */
namespace BELDETOR.Dto
{    public class ModalidadAseguramientoDto : AbstractDto {
        #region Atributos
        private string sdescripcion="";
            private string scveModalidad="";
        #endregion
        #region Contructores
        public ModalidadAseguramientoDto() {
        }

        /// <summary>
        /// The description comes first and the key second, the reverse of the key-first order in
        /// LocalidadDto. Positional calls must match this order, and since both are strings a swap
        /// still compiles.
        /// </summary>
        public ModalidadAseguramientoDto(string sdescripcion, string scveModalidad) {
            this.sdescripcion = sdescripcion;
            this.scveModalidad = scveModalidad;
        }

        public ModalidadAseguramientoDto(ModalidadAseguramientoDto dto) {
            this.sdescripcion = dto.sdescripcion;
            this.scveModalidad = dto.scveModalidad;
        }
        #endregion
        #region Propiedades
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        public string sCveModalidad {
            get { return this.scveModalidad; }
            set { this.scveModalidad = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Writes the description, then the key, each followed by a pipe, after the base text.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.sDescripcion + "|";
            cla = cla + this.sCveModalidad + "|";
            return cla;
        }
		#endregion
    }
}
