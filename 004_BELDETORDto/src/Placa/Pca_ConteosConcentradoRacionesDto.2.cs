/*
 * Extends Pca_ConcentradoRacionesDto with a count header (key, date, week number, weekday name),
 * bottle and gram totals, and integer ration counts laid out as groups and columns. The group
 * prefixes are iRacLact1–2, iRacComp1–3, iRacTran1–2 and iRacNorm1–2. Each group family has its
 * own column set, so the groups do not share one shape. All members are auto-properties without
 * logic; ints and decimals start at 0.
 */
namespace BELDETOR.Dto.Placa
{
    public class Pca_ConteosConcentradoRacionesDto: Pca_ConcentradoRacionesDto          
    {
        #region Attributes
        #endregion

        #region Default constructor
        public Pca_ConteosConcentradoRacionesDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public int iCveConcentradoRacionesExtended { get; set; }
        /// <summary>
        /// Written as System.DateTime because this file has no using directive for System.
        /// </summary>
        public System.DateTime dFechaConteo { get; set; }
        public int iNumeroSemana { get; set; }
        public string sDiaSemana { get; set; }
        public int iTotalBiberonesForMod { get; set; }
        public decimal nTotalGramosForMod { get; set; }
        public int iTotalBiberonesForSeg { get; set; }
        public decimal nTotalGramosForSeg { get; set; }

        /// <summary>
        /// Both Lact groups have the same six columns: Tom1, Tom2, Hid1, Tom3, Tom4, Tom5.
        /// </summary>
        public int iRacLact1_Tom1 { get; set; }
        public int iRacLact1_Tom2 { get; set; }
        public int iRacLact1_Hid1 { get; set; }
        public int iRacLact1_Tom3 { get; set; }
        public int iRacLact1_Tom4 { get; set; }
        public int iRacLact1_Tom5 { get; set; }


        public int iRacLact2_Tom1 { get; set; }
        public int iRacLact2_Tom2 { get; set; }
        public int iRacLact2_Hid1 { get; set; }
        public int iRacLact2_Tom3 { get; set; }
        public int iRacLact2_Tom4 { get; set; }
        public int iRacLact2_Tom5 { get; set; }


        /// <summary>
        /// iRacComp1 has eight columns and no Mer; iRacComp2 and iRacComp3 have nine, with Mer
        /// placed between Hid2 and Tom3.
        /// </summary>
        public int iRacComp1_Des { get; set; }
        public int iRacComp1_Tom1 { get; set; }
        public int iRacComp1_Hid1 { get; set; }
        public int iRacComp1_Com { get; set; }
        public int iRacComp1_Tom2 { get; set; }
        public int iRacComp1_Hid2 { get; set; }
        public int iRacComp1_Tom3 { get; set; }
        public int iRacComp1_Tom4 { get; set; }
        public int iRacComp2_Des { get; set; }
        public int iRacComp2_Tom1 { get; set; }
        public int iRacComp2_Hid1 { get; set; }
        public int iRacComp2_Com { get; set; }
        public int iRacComp2_Tom2 { get; set; }
        public int iRacComp2_Hid2 { get; set; }
        public int iRacComp2_Mer { get; set; }
        public int iRacComp2_Tom3 { get; set; }
        public int iRacComp2_Tom4 { get; set; }


        public int iRacComp3_Des { get; set; }
        public int iRacComp3_Tom1 { get; set; }
        public int iRacComp3_Hid1 { get; set; }
        public int iRacComp3_Com { get; set; }
        public int iRacComp3_Tom2 { get; set; }
        public int iRacComp3_Hid2 { get; set; }
        public int iRacComp3_Mer { get; set; }
        public int iRacComp3_Tom3 { get; set; }
        public int iRacComp3_Tom4 { get; set; }

        /// <summary>
        /// Both Tran groups have ten columns: Des, Tom1, Hid1, Com, Tom2, Hid2, ColRef1, Mer, Tom3,
        /// ColRef2.
        /// </summary>
        public int iRacTran1_Des { get; set; }
        public int iRacTran1_Tom1 { get; set; }
        public int iRacTran1_Hid1 { get; set; }
        public int iRacTran1_Com { get; set; }
        public int iRacTran1_Tom2 { get; set; }
        public int iRacTran1_Hid2 { get; set; }
        public int iRacTran1_ColRef1 { get; set; }
        public int iRacTran1_Mer { get; set; }
        public int iRacTran1_Tom3 { get; set; }
        public int iRacTran1_ColRef2 { get; set; }


        public int iRacTran2_Des { get; set; }
        public int iRacTran2_Tom1 { get; set; }
        public int iRacTran2_Hid1 { get; set; }
        public int iRacTran2_Com { get; set; }
        public int iRacTran2_Tom2 { get; set; }
        public int iRacTran2_Hid2 { get; set; }
        public int iRacTran2_ColRef1 { get; set; }
        public int iRacTran2_Mer { get; set; }
        public int iRacTran2_Tom3 { get; set; }
        public int iRacTran2_ColRef2 { get; set; }


        /// <summary>
        /// Both Norm groups have seven columns and no Tom or Hid entries: Des, ColMat, Com, ColVes,
        /// ColRef1, Mer, ColRef2.
        /// </summary>
        public int iRacNorm1_Des { get; set; }
        public int iRacNorm1_ColMat { get; set; }
        public int iRacNorm1_Com { get; set; }
        public int iRacNorm1_ColVes { get; set; }
        public int iRacNorm1_ColRef1 { get; set; }
        public int iRacNorm1_Mer { get; set; }
        public int iRacNorm1_ColRef2 { get; set; }


        public int iRacNorm2_Des { get; set; }
        public int iRacNorm2_ColMat { get; set; }
        public int iRacNorm2_Com { get; set; }
        public int iRacNorm2_ColVes { get; set; }
        public int iRacNorm2_ColRef1 { get; set; }
        public int iRacNorm2_Mer { get; set; }
        public int iRacNorm2_ColRef2 { get; set; }
        #endregion
    }
}
