namespace BELDETOR.Dto.Expediente
{
    /// <summary>
    /// Clase DTO de PersonaAutorizada.
    /// </summary>
    public class PersonaAutorizadaExtendedDto : PersonaAutorizadaDto
    {
        #region Atributos

        /// <summary>
        /// Atributos del objeto DTO
        /// </summary>
        private string sdomicilio = "";
        private string sparentesco = "";
        private string scveParentesco = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public PersonaAutorizadaExtendedDto()
        {

        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public PersonaAutorizadaExtendedDto(PersonaAutorizadaExtendedDto dto)
            : base(dto)
        {
            // base(dto) has already copied the inherited fields. Strings are immutable, so sharing
            // these references gives an independent copy.
            sdomicilio = dto.sdomicilio;
            sparentesco = dto.sparentesco;
            scveParentesco = dto.scveParentesco;
        }

        #endregion

        #region Métodos

        /// <summary>
        /// Get y Set de los atributos del objeto.
        /// </summary>
        public string sDomicilio { get => sdomicilio; set => sdomicilio = value; }
        public string sParentesco { get => sparentesco; set => sparentesco = value; }
        public string sCveParentesco { get => scveParentesco; set => scveParentesco = value; }

        /// <summary>
        /// Appends to the base text in field order: domicilio, parentesco, clave. A null value
        /// shows as an empty segment.
        /// </summary>
        public override string ToString()
        {
            var s = "";
            s = s + base.ToString();
            s = s + sDomicilio + "|";
            s = s + sParentesco + "|";
            s = s + sCveParentesco + "|";
            return s;
        }
        /// <summary>
        /// Nulls this level's fields before delegating to the base, so ToString afterwards ends
        /// with three empty segments, "|||".
        /// </summary>
        public override void StartNullDto()
        {
            sDomicilio = null;
            sParentesco = null;
            sCveParentesco = null;

            base.StartNullDto();

        }



        #endregion
    }
}
