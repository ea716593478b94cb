namespace BELDETOR.Dto.Expediente
{
    /// <summary>
    /// The extended data transfer object which models the ExamenMedico table.
    /// </summary>
    public class ExamenMedicoExtendedDto : ExamenMedicoDto
    {
        private string sfoliosol = "";

        /// <summary>
        /// Initializes a new ExamenMedicoExtendedDto object.
        /// </summary>
        public ExamenMedicoExtendedDto()
        {
        }
        
        /// <summary>
        /// Only the folio is set; inherited values are left as the base default constructor sets
        /// them.
        /// </summary>
        public ExamenMedicoExtendedDto(string sFolioSol)
        {
            this. sfoliosol=sFolioSol;
        }
        /// <summary>
        /// Initializes a new ExamenMedicoExtendedDto object as a deep copy of the specified dto.
        /// </summary>
        /// <param name="dto">ExamenMedicoExtendedDto value.</param>
        public ExamenMedicoExtendedDto(ExamenMedicoExtendedDto dto)
            : base(dto)
        {
            this.sfoliosol = dto.sFolioSol;
        }

        public string sFolioSol
        {
            get
            {
                return this.sfoliosol;
            }
            set
            {
                this.sfoliosol = value;
            }
        }

        public override string ToString()
        {
            string strWhere ="";
            strWhere +=base.ToString ();
            // Closed by '|' even when the folio is empty, so the column count stays fixed.
            strWhere += this.sFolioSol + "|";
            return strWhere;
        }
    }
}
