namespace BELDETOR.Dto
{
    /// <summary>
    /// Exam status catalogue entry; both key and description are strings.
    /// </summary>
    public class EvDEstatusExamenDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla evdestatusexamen de BD
        private string scveestatus = "";
        private string sdsestatus = "";
        #endregion

        #region Constructores
        public EvDEstatusExamenDto()
        {
        }

        /// <summary>
        /// Constructor con parámetro
        /// </summary>
        /// <param name="scveestatus">SCveEstatus</param>
        /// <param name="sdsestatus">SDsEstatus</param>
        public EvDEstatusExamenDto(string scveestatus,string sdsestatus)
        {
            // Stored as passed; a null argument stays null and prints as "" in ToString.
            this.scveestatus = scveestatus;
            this.sdsestatus =sdsestatus;
        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto EvDEstatusExamenDto a clonar</param>
        public EvDEstatusExamenDto(EvDEstatusExamenDto dto) 
        {
            // Copy constructor; a null dto throws NullReferenceException.
            this.scveestatus = dto.scveestatus;
            this.sdsestatus = dto.sdsestatus;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Clave del estatus del examen
        /// </summary>
        public string sCveEstatus
        {
            get { return this.scveestatus; }
            set { this.scveestatus = value; }
        }

        /// <summary>
        /// Descripción del estatus del examen
        /// </summary>
        public string sDsEstatus
        {
            get { return this.sdsestatus; }
            set { this.sdsestatus = value; }
        }
        #endregion

        #region Métodos públicos
        /// <summary>
        /// Sobre carga del método ToString
        /// </summary>
        /// <returns>Valor generado por ToString</returns>
        public override string ToString()
        {

            string strInfo = "";
            strInfo += base.ToString(); 
            strInfo += this.sCveEstatus + "|";
            strInfo += this.sDsEstatus + "|"; 

            return strInfo;

        }//Fin del método
        #endregion
        
    }
}
