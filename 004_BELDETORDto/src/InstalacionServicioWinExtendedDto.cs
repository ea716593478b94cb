namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase DTO de InstalacionServicioWin.
    /// </summary>
    public class InstalacionServicioWinExtendedDto : InstalacionServicioWinDto
    {
        #region Atributos

        /// <summary>
        /// Atributos del objeto DTO
        /// </summary>
        private string stabla = "";
        /// <summary>
        /// Both fields start non-null: empty text and false.
        /// </summary>
        private bool bflag = false;

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public InstalacionServicioWinExtendedDto()
        {

        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public InstalacionServicioWinExtendedDto(InstalacionServicioWinExtendedDto dto) : base(dto)
        {
            stabla = dto.stabla;
            bflag = dto.bflag;

          
        }

        #endregion

        #region Métodos

        /// <summary>
        /// Get y Set de los atributos del objeto.
        /// </summary>
        public string sTabla { get => stabla; set => stabla = value; }

        public bool bFlag { get => bflag; set => bflag = value; }

        /// <summary>
        /// Appends the base text, then sTabla and bFlag, e.g. "...|T|True|". A default instance
        /// ends "|False|", because sTabla starts empty.
        /// </summary>
        public override string ToString()
        {
            var s = "";
            s = s + base.ToString();
            s = s + sTabla + "|";
            s = s + bFlag + "|";

            return s;
        }

        #endregion
    }
}
