/*
 * Holds two strings and two flags for an extractor and a matcher. It has three constructors: a
 * parameterless one, one taking the two strings, and a copy constructor. ToString writes the four
 * values after the base text as segments that each end in "|".
 */
namespace BELDETOR.Dto
{
    public class LicenciaBiometricosDto : AbstractDto
    {
        private string scveExtractor = "";
        private string scveMatcher = "";
        private bool bactivadoExtractor = false;
        private bool bactivadoMatcher = false;

        public LicenciaBiometricosDto()
        {
        }
        public LicenciaBiometricosDto(string scveExtractor,
            string scveMatcher)
        {
            this.scveExtractor = scveExtractor;
            this.scveMatcher = scveMatcher;
            this.bactivadoExtractor = bactivadoExtractor;
            this.bactivadoMatcher = bactivadoMatcher;
        }
        /// <summary>
        /// Copies all four fields from dto. Strings are immutable, so the two objects share the
        /// same string instances without being tied together. A null dto throws
        /// NullReferenceException.
        /// </summary>
        public LicenciaBiometricosDto(LicenciaBiometricosDto dto)
        {
            this.scveExtractor = dto.scveExtractor;
            this.scveMatcher = dto.scveMatcher;
            this.bactivadoExtractor = dto.bactivadoExtractor;
            this.bactivadoMatcher = dto.bactivadoMatcher;
        }
        public string sCveExtractor { get { return scveExtractor; } set { scveExtractor = value; } }
        public string sCveMatcher { get { return scveMatcher; } set { scveMatcher = value; } }
        public bool bActivadoExtractor { get { return bactivadoExtractor; } set { bactivadoExtractor = value; } }
        public bool bActivadoMatcher { get { return bactivadoMatcher; } set { bactivadoMatcher = value; } }
        /// <summary>
        /// Every value, the last one included, is followed by "|". For example, "A", "B", false and
        /// true give the base text, then "A|B|False|True|".
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += this.scveExtractor + "|";
            cadena += this.scveMatcher + "|";
            cadena += this.bactivadoExtractor.ToString() + "|";
            cadena += this.bactivadoMatcher.ToString() + "|";
            return cadena;
        }
    }
}
