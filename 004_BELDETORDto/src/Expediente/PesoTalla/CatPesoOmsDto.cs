/*
 * Holds one row of a weight reference table: a float measurement, gender and table type strings,
 * and one float value for each category column from fEmaciacionSevera through fObesidad. All
 * members are public auto-properties with no logic, so every float starts at 0 and every string at
 * null.
 */
namespace BELDETOR.Dto.Expediente.PesoTalla
{
    public class CatPesoOmsDto : AbstractDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public CatPesoOmsDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Class specific
        public float fMedida { get; set; }
        public string cGenero { get; set; }
        public string cTipoTabla { get; set; }
        public float fEmaciacionSevera { get; set; }
        public float fEmaciacion { get; set; }
        public float fNormal { get; set; }
        public float fIdeal { get; set; }
        public float fNormalCPRS { get; set; }
        public float fSobrepeso { get; set; }
        public float fObesidad { get; set; }
        #endregion
    }
}
