namespace BELDETOR.Dto
{
    /// <summary>
    /// Enrolment status catalogue entry with a numeric key.
    /// </summary>
    public class EstatusDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla de estatus de BD
        private string sdescripcion = "";
        private int icveEstatus = 0;
        #endregion

        #region Constructores
        public EstatusDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="sdescripcion">Descripción</param>
        /// <param name="icveEstatus">ICveEstatus</param>
        public EstatusDto(string sdescripcion, int icveEstatus)
        {
            // Fields are set directly with no range check on the key.
            this.sdescripcion = sdescripcion;
            this.icveEstatus = icveEstatus;
        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto EstatusDto a clonar</param>
        public EstatusDto(EstatusDto dto) 
        {
            // Copy constructor; a null dto throws NullReferenceException.
            this.sdescripcion = dto.sdescripcion;
            this.icveEstatus = dto.icveEstatus;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Descripción del estatus de la inscripción.
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Clave del estatus de la inscripción.
        /// </summary>
        public int iCveEstatus
        {
            get { return this.icveEstatus; }
            set { this.icveEstatus = value; }
        }

        /// <summary>
        /// Description first, then key, e.g. "...Active|1|".
        /// </summary>
        public override string ToString()
        {
            string strInfo = "";
            strInfo += base.ToString(); 
            strInfo += this.sDescripcion  + "|";
            strInfo += this.iCveEstatus.ToString() + "|";

            return strInfo;
        }

        #endregion
    }
}
