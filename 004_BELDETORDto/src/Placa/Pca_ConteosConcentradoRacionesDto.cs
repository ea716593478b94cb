/*
 * Extends tbl_Pca_ConcentradoRacionesDto with a flat set of values: an extra integer key, a date,
 * a week number, a day string, two count-and-decimal total pairs, and a long run of integer
 * counters grouped by name prefix (RacLact1, RacLact2, RacComp1 to RacComp3, RacTran1, RacTran2,
 * RacNorm1). Every property is a pass-through accessor over its own private field, with no
 * validation and no computed values. Fields start at their type defaults, so a new instance holds
 * 0 counts, DateTime.MinValue and a null day string until a caller fills them.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    /// <summary>
    /// No constructor is declared, so only the implicit parameterless one exists, and it requires
    /// the base class to have an accessible parameterless constructor.
    /// </summary>
    public class Pca_ConteosConcentradoRacionesDto : tbl_Pca_ConcentradoRacionesDto
    {
        #region Properties

        /// <summary>
        /// Starts at 0. Nothing here ties it to any inherited member, so callers must set it
        /// themselves.
        /// </summary>
        private int _iCveConcentradoRacionesExtended;
        public int iCveConcentradoRacionesExtended {
            get { return _iCveConcentradoRacionesExtended; }
            set { _iCveConcentradoRacionesExtended = value; }
        }

        /// <summary>
        /// An unset date stays DateTime.MinValue, so a missing date can only be detected by
        /// comparing against that value.
        /// </summary>
        private DateTime _dFechaConteo;
        public DateTime dFechaConteo {
            get { return _dFechaConteo; }
            set { _dFechaConteo = value; }
        }

        /// <summary>
        /// Not derived from dFechaConteo. If only one of the two is set, they disagree, and any
        /// int, including 0, is accepted.
        /// </summary>
        private int _iNumeroSemana;
        public int iNumeroSemana {
            get { return _iNumeroSemana; }
            set { _iNumeroSemana = value; }
        }

        /// <summary>
        /// The backing field starts null, unlike the empty-string defaults in the other DTOs of
        /// this set, so callers that compare or trim it must allow for null.
        /// </summary>
        private String _sDiaSemana;
        public String sDiaSemana {
            get { return _sDiaSemana; }
            set { _sDiaSemana = value; }
        }

        /// <summary>
        /// Count half of the Mod pair. Neither it nor nTotalGramosForMod is summed from the
        /// counters below, so each must be set separately.
        /// </summary>
        private int _iTotalBiberonesForMod;
        public int iTotalBiberonesForMod {
            get { return _iTotalBiberonesForMod; }
            set { _iTotalBiberonesForMod = value; }
        }

        /// <summary>
        /// A decimal keeps base-10 fractions exact; for example, 0.1m + 0.2m equals 0.3m, where the
        /// float fields of ExpPesoTallaTablaTaOmsDto would round.
        /// </summary>
        private decimal _nTotalGramosForMod;
        public decimal nTotalGramosForMod {
            get { return _nTotalGramosForMod; }
            set { _nTotalGramosForMod = value; }
        }

        /// <summary>
        /// Has the same int-plus-decimal shape as the Mod pair, for the Seg suffix, and is equally
        /// independent of the per-prefix counters.
        /// </summary>
        private int _iTotalBiberonesForSeg;
        public int iTotalBiberonesForSeg {
            get { return _iTotalBiberonesForSeg; }
            set { _iTotalBiberonesForSeg = value; }
        }

        private decimal _nTotalGramosForSeg;
        public decimal nTotalGramosForSeg {
            get { return _nTotalGramosForSeg; }
            set { _nTotalGramosForSeg = value; }
        }

        /// <summary>
        /// RacLact1 holds six counters: Tom1, Tom2, Hid1, Tom3, Tom4 and Tom5, with Hid1 placed
        /// between Tom2 and Tom3. Each is an int that defaults to 0 and accepts negatives.
        /// </summary>
        private int _iRacLact1_Tom1;
        public int iRacLact1_Tom1 {
            get { return _iRacLact1_Tom1; }
            set { _iRacLact1_Tom1 = value; }
        }

        private int _iRacLact1_Tom2;
        public int iRacLact1_Tom2 {
            get { return _iRacLact1_Tom2; }
            set { _iRacLact1_Tom2 = value; }
        }

        private int _iRacLact1_Hid1;
        public int iRacLact1_Hid1 {
            get { return _iRacLact1_Hid1; }
            set { _iRacLact1_Hid1 = value; }
        }

        private int _iRacLact1_Tom3;
        public int iRacLact1_Tom3 {
            get { return _iRacLact1_Tom3; }
            set { _iRacLact1_Tom3 = value; }
        }

        private int _iRacLact1_Tom4;
        public int iRacLact1_Tom4 {
            get { return _iRacLact1_Tom4; }
            set { _iRacLact1_Tom4 = value; }
        }

        /// <summary>
        /// Tom5 appears only in the RacLact groups; no other prefix has a fifth Tom counter.
        /// </summary>
        private int _iRacLact1_Tom5;
        public int iRacLact1_Tom5 {
            get { return _iRacLact1_Tom5; }
            set { _iRacLact1_Tom5 = value; }
        }

        /// <summary>
        /// RacLact2 repeats RacLact1's six suffixes exactly, so code written for one group works
        /// for the other once the prefix is swapped.
        /// </summary>
        private int _iRacLact2_Tom1;
        public int iRacLact2_Tom1 {
            get { return _iRacLact2_Tom1; }
            set { _iRacLact2_Tom1 = value; }
        }

        private int _iRacLact2_Tom2;
        public int iRacLact2_Tom2 {
            get { return _iRacLact2_Tom2; }
            set { _iRacLact2_Tom2 = value; }
        }

        /// <summary>
        /// As in RacLact1, this group has a single Hid counter.
        /// </summary>
        private int _iRacLact2_Hid1;
        public int iRacLact2_Hid1 {
            get { return _iRacLact2_Hid1; }
            set { _iRacLact2_Hid1 = value; }
        }

        private int _iRacLact2_Tom3;
        public int iRacLact2_Tom3 {
            get { return _iRacLact2_Tom3; }
            set { _iRacLact2_Tom3 = value; }
        }

        private int _iRacLact2_Tom4;
        public int iRacLact2_Tom4 {
            get { return _iRacLact2_Tom4; }
            set { _iRacLact2_Tom4 = value; }
        }

        private int _iRacLact2_Tom5;
        public int iRacLact2_Tom5 {
            get { return _iRacLact2_Tom5; }
            set { _iRacLact2_Tom5 = value; }
        }

        /// <summary>
        /// RacComp1 has eight counters: Des, Tom1, Hid1, Com, Tom2, Hid2, Tom3 and Tom4. Unlike
        /// RacComp2 and RacComp3, it has no Mer member.
        /// </summary>
        private int _iRacComp1_Des;
        public int iRacComp1_Des {
            get { return _iRacComp1_Des; }
            set { _iRacComp1_Des = value; }
        }

        private int _iRacComp1_Tom1;
        public int iRacComp1_Tom1 {
            get { return _iRacComp1_Tom1; }
            set { _iRacComp1_Tom1 = value; }
        }

        private int _iRacComp1_Hid1;
        public int iRacComp1_Hid1 {
            get { return _iRacComp1_Hid1; }
            set { _iRacComp1_Hid1 = value; }
        }

        /// <summary>
        /// Com first appears in the RacComp groups; the RacLact groups have neither a Des nor a Com
        /// counter.
        /// </summary>
        private int _iRacComp1_Com;
        public int iRacComp1_Com {
            get { return _iRacComp1_Com; }
            set { _iRacComp1_Com = value; }
        }

        private int _iRacComp1_Tom2;
        public int iRacComp1_Tom2 {
            get { return _iRacComp1_Tom2; }
            set { _iRacComp1_Tom2 = value; }
        }

        /// <summary>
        /// Hid2 gives each RacComp group two Hid counters, against one in each RacLact group.
        /// </summary>
        private int _iRacComp1_Hid2;
        public int iRacComp1_Hid2 {
            get { return _iRacComp1_Hid2; }
            set { _iRacComp1_Hid2 = value; }
        }

        private int _iRacComp1_Tom3;
        public int iRacComp1_Tom3 {
            get { return _iRacComp1_Tom3; }
            set { _iRacComp1_Tom3 = value; }
        }

        private int _iRacComp1_Tom4;
        public int iRacComp1_Tom4 {
            get { return _iRacComp1_Tom4; }
            set { _iRacComp1_Tom4 = value; }
        }

        /// <summary>
        /// RacComp2 has nine counters: the eight of RacComp1 plus Mer, placed between Hid2 and
        /// Tom3.
        /// </summary>
        private int _iRacComp2_Des;
        public int iRacComp2_Des {
            get { return _iRacComp2_Des; }
            set { _iRacComp2_Des = value; }
        }

        private int _iRacComp2_Tom1;
        public int iRacComp2_Tom1 {
            get { return _iRacComp2_Tom1; }
            set { _iRacComp2_Tom1 = value; }
        }

        private int _iRacComp2_Hid1;
        public int iRacComp2_Hid1 {
            get { return _iRacComp2_Hid1; }
            set { _iRacComp2_Hid1 = value; }
        }

        private int _iRacComp2_Com;
        public int iRacComp2_Com {
            get { return _iRacComp2_Com; }
            set { _iRacComp2_Com = value; }
        }

        private int _iRacComp2_Tom2;
        public int iRacComp2_Tom2 {
            get { return _iRacComp2_Tom2; }
            set { _iRacComp2_Tom2 = value; }
        }

        private int _iRacComp2_Hid2;
        public int iRacComp2_Hid2 {
            get { return _iRacComp2_Hid2; }
            set { _iRacComp2_Hid2 = value; }
        }

        /// <summary>
        /// Code that loops over RacComp1 to RacComp3 by name must skip Mer for RacComp1, which
        /// declares no such property.
        /// </summary>
        private int _iRacComp2_Mer;
        public int iRacComp2_Mer {
            get { return _iRacComp2_Mer; }
            set { _iRacComp2_Mer = value; }
        }

        private int _iRacComp2_Tom3;
        public int iRacComp2_Tom3 {
            get { return _iRacComp2_Tom3; }
            set { _iRacComp2_Tom3 = value; }
        }

        private int _iRacComp2_Tom4;
        public int iRacComp2_Tom4 {
            get { return _iRacComp2_Tom4; }
            set { _iRacComp2_Tom4 = value; }
        }

        /// <summary>
        /// RacComp3 declares the same nine suffixes as RacComp2, in the same order.
        /// </summary>
        private int _iRacComp3_Des;
        public int iRacComp3_Des {
            get { return _iRacComp3_Des; }
            set { _iRacComp3_Des = value; }
        }

        private int _iRacComp3_Tom1;
        public int iRacComp3_Tom1 {
            get { return _iRacComp3_Tom1; }
            set { _iRacComp3_Tom1 = value; }
        }

        private int _iRacComp3_Hid1;
        public int iRacComp3_Hid1 {
            get { return _iRacComp3_Hid1; }
            set { _iRacComp3_Hid1 = value; }
        }

        private int _iRacComp3_Com;
        public int iRacComp3_Com {
            get { return _iRacComp3_Com; }
            set { _iRacComp3_Com = value; }
        }

        private int _iRacComp3_Tom2;
        public int iRacComp3_Tom2 {
            get { return _iRacComp3_Tom2; }
            set { _iRacComp3_Tom2 = value; }
        }

        private int _iRacComp3_Hid2;
        public int iRacComp3_Hid2 {
            get { return _iRacComp3_Hid2; }
            set { _iRacComp3_Hid2 = value; }
        }

        private int _iRacComp3_Mer;
        public int iRacComp3_Mer {
            get { return _iRacComp3_Mer; }
            set { _iRacComp3_Mer = value; }
        }

        private int _iRacComp3_Tom3;
        public int iRacComp3_Tom3 {
            get { return _iRacComp3_Tom3; }
            set { _iRacComp3_Tom3 = value; }
        }

        private int _iRacComp3_Tom4;
        public int iRacComp3_Tom4 {
            get { return _iRacComp3_Tom4; }
            set { _iRacComp3_Tom4 = value; }
        }

        /// <summary>
        /// RacTran1 has ten counters. Compared with RacComp2, it adds ColRef1 and ColRef2 and has
        /// no Tom4, so Tom3 is its last Tom counter.
        /// </summary>
        private int _iRacTran1_Des;
        public int iRacTran1_Des {
            get { return _iRacTran1_Des; }
            set { _iRacTran1_Des = value; }
        }

        private int _iRacTran1_Tom1;
        public int iRacTran1_Tom1 {
            get { return _iRacTran1_Tom1; }
            set { _iRacTran1_Tom1 = value; }
        }

        private int _iRacTran1_Hid1;
        public int iRacTran1_Hid1 {
            get { return _iRacTran1_Hid1; }
            set { _iRacTran1_Hid1 = value; }
        }

        private int _iRacTran1_Com;
        public int iRacTran1_Com {
            get { return _iRacTran1_Com; }
            set { _iRacTran1_Com = value; }
        }

        private int _iRacTran1_Tom2;
        public int iRacTran1_Tom2 {
            get { return _iRacTran1_Tom2; }
            set { _iRacTran1_Tom2 = value; }
        }

        private int _iRacTran1_Hid2;
        public int iRacTran1_Hid2 {
            get { return _iRacTran1_Hid2; }
            set { _iRacTran1_Hid2 = value; }
        }

        /// <summary>
        /// ColRef1 sits between Hid2 and Mer, and ColRef2 closes the group after Tom3.
        /// </summary>
        private int _iRacTran1_ColRef1;
        public int iRacTran1_ColRef1 {
            get { return _iRacTran1_ColRef1; }
            set { _iRacTran1_ColRef1 = value; }
        }

        private int _iRacTran1_Mer;
        public int iRacTran1_Mer {
            get { return _iRacTran1_Mer; }
            set { _iRacTran1_Mer = value; }
        }

        private int _iRacTran1_Tom3;
        public int iRacTran1_Tom3 {
            get { return _iRacTran1_Tom3; }
            set { _iRacTran1_Tom3 = value; }
        }

        private int _iRacTran1_ColRef2;
        public int iRacTran1_ColRef2 {
            get { return _iRacTran1_ColRef2; }
            set { _iRacTran1_ColRef2 = value; }
        }

        /// <summary>
        /// RacTran2 repeats RacTran1's ten suffixes in the same order.
        /// </summary>
        private int _iRacTran2_Des;
        public int iRacTran2_Des {
            get { return _iRacTran2_Des; }
            set { _iRacTran2_Des = value; }
        }

        private int _iRacTran2_Tom1;
        public int iRacTran2_Tom1 {
            get { return _iRacTran2_Tom1; }
            set { _iRacTran2_Tom1 = value; }
        }

        private int _iRacTran2_Hid1;
        public int iRacTran2_Hid1 {
            get { return _iRacTran2_Hid1; }
            set { _iRacTran2_Hid1 = value; }
        }

        private int _iRacTran2_Com;
        public int iRacTran2_Com {
            get { return _iRacTran2_Com; }
            set { _iRacTran2_Com = value; }
        }

        private int _iRacTran2_Tom2;
        public int iRacTran2_Tom2 {
            get { return _iRacTran2_Tom2; }
            set { _iRacTran2_Tom2 = value; }
        }

        private int _iRacTran2_Hid2;
        public int iRacTran2_Hid2 {
            get { return _iRacTran2_Hid2; }
            set { _iRacTran2_Hid2 = value; }
        }

        /// <summary>
        /// This is the same ColRef1 and ColRef2 pair as in RacTran1; each is an independent int.
        /// </summary>
        private int _iRacTran2_ColRef1;
        public int iRacTran2_ColRef1 {
            get { return _iRacTran2_ColRef1; }
            set { _iRacTran2_ColRef1 = value; }
        }

        private int _iRacTran2_Mer;
        public int iRacTran2_Mer {
            get { return _iRacTran2_Mer; }
            set { _iRacTran2_Mer = value; }
        }

        private int _iRacTran2_Tom3;
        public int iRacTran2_Tom3 {
            get { return _iRacTran2_Tom3; }
            set { _iRacTran2_Tom3 = value; }
        }

        private int _iRacTran2_ColRef2;
        public int iRacTran2_ColRef2 {
            get { return _iRacTran2_ColRef2; }
            set { _iRacTran2_ColRef2 = value; }
        }

        /// <summary>
        /// RacNorm1 has seven counters: Des, ColMat, Com, ColVes, ColRef1, Mer and ColRef2. It is
        /// the only group with no Tom or Hid counter, and ColMat and ColVes appear nowhere else.
        /// </summary>
        private int _iRacNorm1_Des;
        public int iRacNorm1_Des {
            get { return _iRacNorm1_Des; }
            set { _iRacNorm1_Des = value; }
        }

        private int _iRacNorm1_ColMat;
        public int iRacNorm1_ColMat {
            get { return _iRacNorm1_ColMat; }
            set { _iRacNorm1_ColMat = value; }
        }

        private int _iRacNorm1_Com;
        public int iRacNorm1_Com {
            get { return _iRacNorm1_Com; }
            set { _iRacNorm1_Com = value; }
        }

        private int _iRacNorm1_ColVes;
        public int iRacNorm1_ColVes {
            get { return _iRacNorm1_ColVes; }
            set { _iRacNorm1_ColVes = value; }
        }

        private int _iRacNorm1_ColRef1;
        public int iRacNorm1_ColRef1 {
            get { return _iRacNorm1_ColRef1; }
            set { _iRacNorm1_ColRef1 = value; }
        }

        /// <summary>
        /// Mer is shared by RacComp2, RacComp3, both RacTran groups and this group.
        /// </summary>
        private int _iRacNorm1_Mer;
        public int iRacNorm1_Mer {
            get { return _iRacNorm1_Mer; }
            set { _iRacNorm1_Mer = value; }
        }

        /// <summary>
        /// Like every counter here, it stores any int as given, and a value of 0 cannot tell an
        /// unset counter apart from a counted zero.
        /// </summary>
        private int _iRacNorm1_ColRef2;
        public int iRacNorm1_ColRef2 {
            get { return _iRacNorm1_ColRef2; }
            set { _iRacNorm1_ColRef2 = value; }
        }
        #endregion
    }
}
