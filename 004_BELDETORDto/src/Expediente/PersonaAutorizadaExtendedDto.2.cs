/*
 * Adds an address, a relationship text and a relationship key to PersonaAutorizadaDto. The copy
 * constructor copies these three fields after base(dto). ToString appends them after the base text
 * as pipe-terminated columns. StartNullDto nulls them before calling the base.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    public class PersonaAutorizadaExtendedDto : PersonaAutorizadaDto 
    {
        #region constants

        #endregion constants

        #region constructors
        public PersonaAutorizadaExtendedDto() { }
        public PersonaAutorizadaExtendedDto(PersonaAutorizadaExtendedDto dto) : base(dto) {
            this.sdomicilio = dto.sdomicilio;
            this.sparentesco = dto.sparentesco;
            this.scveParentesco = dto.scveParentesco;
        }
        #endregion constructors

        #region fields

        private String sdomicilio = "";
        private String sparentesco = "";
        private String scveParentesco = "";

        #endregion fields

        #region properties
        public String sDomicilio
        {
            get { return sdomicilio; }
            set { sdomicilio = value; }
        }

        public String sParentesco
        {
            get { return sparentesco; }
            set { sparentesco = value; }
        }

        public String sCveParentesco
        {
            get { return scveParentesco; }
            set { scveParentesco = value; }
        }
        #endregion properties

        #region properties constructors

        #endregion properties constructors

        #region properties service layer

        #endregion properties service layer

        #region methods
        /// <summary>
        /// Example: sDomicilio "X", an empty sParentesco and sCveParentesco "02" append "X||02|" to
        /// the base text; null values also print as empty columns.
        /// </summary>
        public override String ToString()
        {
            String sConcatena = "";
            sConcatena += base.ToString();
            sConcatena += sDomicilio + "|";
            sConcatena += sParentesco + "|";
            sConcatena += sCveParentesco + "|";
            return sConcatena;

        }

        /// <summary>
        /// Metodo que coloca a null todos los campos de la clase PersonaAutorizadaExtendedDto.
        /// </summary>
        public override void StartNullDto()   
        {
            // After this, ToString still works and gives "|||" for these three values.
            this.sDomicilio = null;
            this.sParentesco = null;
            this.sCveParentesco = null;
            base.StartNullDto();
        }

        #endregion methods
    }
}
