using System;

namespace BELDETOR.Dto.Placa
{
    /// <summary>
    /// Extends a census row with the count's date and week, and with per-day totals of bottles and
    /// grams for the two formula kinds.
    /// </summary>
    public class Pca_CensoExtendedDto : Pca_CensoDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public Pca_CensoExtendedDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public int iCveConnteoConcentradoCenso { get; set; }

        public DateTime dFechaConteo { get; set; }

        public int iNumeroSemana { get; set; }

        public string sDiaSemana { get; set; }

        public int iTotalBiberonesForMod { get; set; }

        public decimal nTotalGramosForMod { get; set; }
        
        public int iTotalBiberonesForSeg { get; set; }

        public decimal nTotalGramosForSeg { get; set; }
        #endregion
    }
}
