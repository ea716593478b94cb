/*
 * Describes one sala record: a description, a key, a short description, a minimum and a maximum
 * age each with its own unit string, and a regimen key. Values come in through the eight-argument
 * constructor or the setters, and the copy constructor duplicates all eight fields. ToString
 * writes them after the AbstractDto text in a fixed order, each followed by "|", and
 * NumeroSalaExtendedDto builds its text on top of this.
 */
namespace BELDETOR.Dto {
    /// <summary>
    /// The data transfer object which models the NumeroSalas table.
    /// </summary>
    public class NumeroSalaDto:AbstractDto {
        
        /// <summary>
        /// All strings start empty and both ages start at zero, so a default instance has an age
        /// range of 0 to 0 with blank units.
        /// </summary>
        private string sdescripcion = "";
        private string scveNumeroSala = "";
        private string sdescripcionCorta = "";
        private int iedadMinima = 0;
        private string sunidadEdadMinima = "";
        /// <summary>
        /// The two ages and their unit strings are stored independently. Nothing in this class
        /// compares them or converts between units, so each pair is kept exactly as given.
        /// </summary>
        private int iedadMaxima = 0;
        private string sunidadMaxima = "";
        private string scveRegimen="";
        /// <summary>
        /// Initializes a new NumeroSalaDto object.
        /// </summary>
        public NumeroSalaDto()
        {
        }
        
        /// <summary>
        /// Initializes a new NumeroSalaDto object with the specified values.
        /// </summary>
        /// <param name="sdescripcion">string value.</param>
        /// <param name="scveNumeroSala">string value.</param>
        /// <param name="sdescripcionCorta">string value.</param>
        /// <param name="iedadMinima">int value.</param>
        /// <param name="sunidadEdadMinima">string value.</param>
        /// <param name="iedadMaxima">int value.</param>
        /// <param name="sunidadMaxima">string value.</param>
        public NumeroSalaDto(string sdescripcion, string scveNumeroSala, string sdescripcionCorta, int iedadMinima, string sunidadEdadMinima, int iedadMaxima, string sunidadMaxima,string scveRegimen) {
            // Each argument is stored as given, null strings included, with no validation or
            // trimming.
            this.sdescripcion = sdescripcion;
            this.scveNumeroSala = scveNumeroSala;
            this.sdescripcionCorta = sdescripcionCorta;
            this.iedadMinima = iedadMinima;
            this.sunidadEdadMinima = sunidadEdadMinima;
            this.iedadMaxima = iedadMaxima;
            this.sunidadMaxima = sunidadMaxima;
            this.scveRegimen = scveRegimen;
        }
        
        /// <summary>
        /// Initializes a new NumeroSalaDto object as a deep copy of the specified dto.
        /// </summary>
        /// <param name="dto">NumeroSalaDto value.</param>
        public NumeroSalaDto(NumeroSalaDto dto) {
            // Copies all eight fields. No base(dto) call is written, so the inherited part gets
            // only what the parameterless AbstractDto constructor sets.
            sdescripcion = dto.sdescripcion;
            scveNumeroSala = dto.scveNumeroSala;
            sdescripcionCorta = dto.sdescripcionCorta;
            iedadMinima = dto.iedadMinima;
            sunidadEdadMinima = dto.sunidadEdadMinima;
            iedadMaxima = dto.iedadMaxima;
            sunidadMaxima = dto.sunidadMaxima;
            scveRegimen = dto.scveRegimen;
        }
        
        public string sDescripcion {
            get {
                return this.sdescripcion;
            }
            set {
                this.sdescripcion = value;
            }
        }
        
        public string sCveNumeroSala {
            get {
                return this.scveNumeroSala;
            }
            set {
                this.scveNumeroSala = value;
            }
        }
        
        public string sDescripcionCorta {
            get {
                return this.sdescripcionCorta;
            }
            set {
                this.sdescripcionCorta = value;
            }
        }
        
        public int iEdadMinima {
            get {
                return this.iedadMinima;
            }
            set {
                this.iedadMinima = value;
            }
        }
        
        public string sUnidadEdadMinima {
            get {
                return this.sunidadEdadMinima;
            }
            set {
                this.sunidadEdadMinima = value;
            }
        }
        
        public int iEdadMaxima {
            get {
                return this.iedadMaxima;
            }
            set {
                this.iedadMaxima = value;
            }
        }
        
        /// <summary>
        /// This is the only accessor for sunidadMaxima, so the maximum age unit must be read and
        /// written under this spelling.
        /// </summary>
        public string sUnidadMaxmia {
            get {
                return this.sunidadMaxima;
            }
            set {
                this.sunidadMaxima = value;
            }
        }

        /// <summary>
        /// The regimen key is the eighth constructor argument and is copied and printed like the
        /// other fields.
        /// </summary>
        public string sCveRegimen 
        {
            get { return scveRegimen; }
            set { scveRegimen = value; }
        }

        /// <summary>
        /// The order is description, key, short description, minimum age, its unit, maximum age,
        /// its unit, regimen. A default instance adds "|||0||0|||" after the base text.
        /// </summary>
        public override string ToString()
        {
            string strWhere = "";
            strWhere += base.ToString();
            strWhere += this.sDescripcion + "|";
            strWhere += this.sCveNumeroSala + "|";
            strWhere += this.sDescripcionCorta + "|";
            strWhere += this.iEdadMinima + "|";
            strWhere += this.sUnidadEdadMinima + "|";
            strWhere += this.iEdadMaxima + "|";
            strWhere += this.sUnidadMaxmia + "|";
            strWhere += this.sCveRegimen+"|";
            return strWhere;
        }
    }
}
