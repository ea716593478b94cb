/*
 * Holds an integer message id and a description string. It has empty, full and copying
 * constructors and a pipe-delimited text form.
 */
namespace BELDETOR.Dto
{    public class MensajeDto : AbstractDto {
        #region Atributos
        /// <summary>
        /// Zero until set, so an instance from the empty constructor reports id 0 and an empty
        /// description.
        /// </summary>
        private int imensajeId=0;
            private string cdescripcion="";
        #endregion
        #region Contructores
        public MensajeDto() {
        }

        public MensajeDto(int imensajeId, string cdescripcion) {
            this.imensajeId = imensajeId;
            this.cdescripcion = cdescripcion;
        }

        public MensajeDto(MensajeDto dto) {
            this.imensajeId = dto.imensajeId;
            this.cdescripcion = dto.cdescripcion;
        }
        #endregion
        #region Propiedades
        public int iMensajeId {
            get { return this.imensajeId; }
            set { this.imensajeId = value; }
        }
        public string cDescripcion {
            get { return this.cdescripcion; }
            set { this.cdescripcion = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// Reads the fields directly. Id 42 with description "ok" adds "42|ok|" after the base
        /// text.
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.imensajeId + "|";
            cla = cla + this.cdescripcion + "|";
            return cla;
        }
		#endregion
    }
}
