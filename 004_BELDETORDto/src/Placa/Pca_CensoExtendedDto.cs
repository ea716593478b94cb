/*
 * Extends Pca_CensoDto with a count header (key, date, week number, weekday name) and bottle and
 * gram totals for the Mod and Seg groups, plus a grid of decimal quantities. The grid repeats the
 * columns nDes, nCold, nCom, nColv and nMer for suffixes 1 through 6. It adds nColr and nColr_2
 * only for suffixes 4, 5 and 6, and has nLac1 and nLac2 on their own. Every member is an
 * auto-property with no logic, so decimals start at 0 and sDiaSemana at null.
 */
using System;

namespace BELDETOR.Dto.Placa
{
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

        /// <summary>
        /// A non-nullable DateTime, so an unset value is default(DateTime) rather than null.
        /// </summary>
        public DateTime dFechaConteo { get; set; }

        public int iNumeroSemana { get; set; }

        /// <summary>
        /// The weekday is stored as text beside dFechaConteo; nothing in this class derives one
        /// from the other.
        /// </summary>
        public string sDiaSemana { get; set; }

        public int iTotalBiberonesForMod { get; set; }

        public decimal nTotalGramosForMod { get; set; }
        
        public int iTotalBiberonesForSeg { get; set; }

        public decimal nTotalGramosForSeg { get; set; }

        public decimal nLac1 { get; set; }
        public decimal nLac2 { get; set; }

        public decimal nDes1 { get; set; }
        public decimal nCold1 { get; set; }
        public decimal nCom1 { get; set; }
        public decimal nColv1 { get; set; }
        public decimal nMer1 { get; set; }

        public decimal nDes2 { get; set; }
        public decimal nCold2 { get; set; }
        public decimal nCom2 { get; set; }
        public decimal nColv2 { get; set; }
        public decimal nMer2 { get; set; }

        public decimal nDes3 { get; set; }
        public decimal nCold3 { get; set; }
        public decimal nCom3 { get; set; }
        public decimal nColv3 { get; set; }
        public decimal nMer3 { get; set; }

        public decimal nDes4 { get; set; }
        public decimal nCold4 { get; set; }
        public decimal nCom4 { get; set; }
        public decimal nColv4 { get; set; }
        public decimal nMer4 { get; set; }
        /// <summary>
        /// Only groups 4 to 6 have the nColr pair, so code that walks groups 1 to 6 by name must
        /// skip these columns for groups 1 to 3.
        /// </summary>
        public decimal nColr4 { get; set; }
        public decimal nColr4_2 { get; set; }

        public decimal nDes5 { get; set; }
        public decimal nCold5 { get; set; }
        public decimal nCom5 { get; set; }
        public decimal nColv5 { get; set; }
        public decimal nMer5 { get; set; }
        public decimal nColr5 { get; set; }
        public decimal nColr5_2 { get; set; }

        public decimal nDes6 { get; set; }
        public decimal nCold6 { get; set; }
        public decimal nCom6 { get; set; }
        public decimal nColv6 { get; set; }
        public decimal nMer6 { get; set; }
        public decimal nColr6 { get; set; }
        public decimal nColr6_2 { get; set; }
        #endregion
    }
}
