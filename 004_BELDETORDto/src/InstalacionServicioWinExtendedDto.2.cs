namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto con propiedades adicionales.
    ///</summary>

    public class InstalacionServicioWinExtendedDto : InstalacionServicioWinDto
    {
        private string stabla;
        private bool bflag;

        /// <summary>
        /// The base default constructor runs first, then these two extra fields are set.
        /// </summary>
        public InstalacionServicioWinExtendedDto() : base()
        {
            this.sTabla = "";
            this.bFlag = false;
        }

        /// <summary>
        /// sTabla and bFlag come from the source; the base copy constructor called here
        /// copies the inherited fields from the source as well.
        /// </summary>
        public InstalacionServicioWinExtendedDto(InstalacionServicioWinExtendedDto dto) : base(dto)
        {
            this.stabla = dto.sTabla;
            this.bflag = dto.bFlag;
        }

        #region Getters Y Setters

        public string sTabla
        {
            get
            {
                return this.stabla;
            }
            set
            {
                this.stabla = value;
            }
        }

        public bool bFlag
        {
            get
            {
                return this.bflag;
            }
            set
            {
                this.bflag = value;
            }
        }
        #endregion

        /// <summary>
        /// The base text comes first, so the table name and flag are always the last two fields.
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.sTabla + "|";
            sDatos = sDatos + this.bFlag.ToString() + "|";
            return sDatos;
        }
    }
}
