/*
 * Carries one row of a height reference table: an age with its time unit, a gender, an ideal
 * height and a standard deviation. Values start at zero or empty and are set by the five-value
 * constructor or the setters. They copy field by field and print as one pipe-separated line.
 */
namespace BELDETOR.Dto
{
    public class CatTallaOMSDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private int iedad = 0;
        private string sgenero = "";
        private string sunidadtiempo = "";
        /// <summary>
        /// A float holds about seven significant digits, so heights or deviations with more
        /// precision are rounded when stored.
        /// </summary>
        private float ftallaideal = 0;
        private float fdesviacionstd = 0;
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public CatTallaOMSDto()
        {
        }
        
        /// <summary>
        /// Nothing is range-checked, so a negative age or deviation is stored as given.
        /// </summary>
        public CatTallaOMSDto(int iedad, string sgenero, string sunidadtiempo, float ftallaideal, float fdesviacionstd)
        {
            this.iedad = iedad;
            this.sgenero = sgenero;
            this.sunidadtiempo = sunidadtiempo;
            this.ftallaideal = ftallaideal;
            this.fdesviacionstd = fdesviacionstd;
        }
        
        /// <summary>
        /// All five members are value types or immutable strings, so the copy shares no mutable
        /// state with dto.
        /// </summary>
        public CatTallaOMSDto(CatTallaOMSDto dto)
        {
            this.iedad = dto.iedad;
            this.sgenero = dto.sgenero;
            this.sunidadtiempo = dto.sunidadtiempo;
            this.ftallaideal = dto.ftallaideal;
            this.fdesviacionstd = dto.fdesviacionstd;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public int iEdad
        {
            get { return iedad; }
            set { iedad = value; }
        }
        public string sGenero
        {
            get { return sgenero; }
            set { sgenero = value; }
        }
        public string sUnidadTiempo
        {
            get { return sunidadtiempo; }
            set { sunidadtiempo = value; }
        }
        public float fTallaIdeal
        {
            get { return ftallaideal; }
            set { ftallaideal = value; }
        }
        public float fDesviacionStd
        {
            get { return fdesviacionstd; }
            set { fdesviacionstd = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // Numbers are formatted with the current culture, so 85.5 prints as "85.5|" or "85,5|"
            // depending on the thread culture.
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += iEdad + "|";
            sResultado += sGenero + "|";
            sResultado += sUnidadTiempo + "|";
            sResultado += fTallaIdeal + "|";
            sResultado += fDesviacionStd + "|";
            return sResultado;
        }
    }
}
