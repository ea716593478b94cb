/*
 * Holds one row of a height reference table: a short iEdad, gender and time-unit strings, and one
 * float value for each category column from fTallaBajaSevera through fAlta. All members are plain
 * auto-properties with no logic, so floats start at 0 and strings at null.
 */
namespace BELDETOR.Dto.Expediente.PesoTalla
{
    public class CatTallaOmsDto : AbstractDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public CatTallaOmsDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Class specific
        /// <summary>
        /// iEdad is a short, so it ranges from -32768 to 32767; the unit it is counted in is held
        /// separately in cUnidadTiempo.
        /// </summary>
        public short iEdad { get; set; }
        public string cGenero { get; set; }
        public string cUnidadTiempo { get; set; }
        public float fTallaBajaSevera { get; set; }
        public float fTallaBaja { get; set; }
        public float fNormal { get; set; }
        public float fIdeal { get; set; }
        public float fNormalI { get; set; }
        public float fNormalII { get; set; }
        public float fAlta { get; set; }
        #endregion
    }
}
