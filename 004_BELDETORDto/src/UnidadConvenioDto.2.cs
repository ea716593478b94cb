/*
 * Holds a unit's location keys (number, delegation, locality, scheme), a registration string, a
 * company name and the bSeisAnios flag. Private fields hold the values, and the constructors or
 * setters fill them. ToString serialises them in that order, each with a trailing pipe.
 * StartNullDto puts them back to the declared defaults.
 */
using System;

namespace BELDETOR.Dto
{
    public class UnidadConvenioDto : AbstractDto
    {

        #region Atributos
        private String ccvenumerounidad = "";
        private String ccvedelegacion = "";
        private String ccvelocalidad = "";
        private String ccveesquema = "";
        private String cregistropatronal = "";
        private String cempresa = "";
        /// <summary>
        /// The flag defaults to false, which StartNullDto also restores.
        /// </summary>
        private Boolean bseisanios = false;

        #endregion

        #region Constructores

        public UnidadConvenioDto() { }

        public UnidadConvenioDto(
            String cCveNumeroUnidad,
            String cCveDelegacion,
            String cCveLocalidad,
            String cCveEsquema,
            String cRegistroPatronal,
            String cEmpresa,
            Boolean bSeisAnios)
        {
            // Each parameter shares its name with a property, so this.x goes through the property
            // setter while the bare name is the parameter; dropping this. would assign the
            // parameter to itself and leave the field at its default.
            this.cCveNumeroUnidad = cCveNumeroUnidad;
            this.cCveDelegacion = cCveDelegacion;
            this.cCveLocalidad = cCveLocalidad;
            this.cCveEsquema = cCveEsquema;
            this.cRegistroPatronal = cRegistroPatronal;
            this.cEmpresa = cEmpresa;
            this.bSeisAnios = bSeisAnios;
        }

        /// <summary>
        /// Unlike the value constructor, this one writes the private fields directly and skips the
        /// setters; a null source throws NullReferenceException.
        /// </summary>
        public UnidadConvenioDto(UnidadConvenioDto Dto)
        {
            this.ccvenumerounidad = Dto.ccvenumerounidad;
            this.ccvedelegacion = Dto.ccvedelegacion;
            this.ccvelocalidad = Dto.ccvelocalidad;
            this.ccveesquema = Dto.ccveesquema;
            this.cregistropatronal = Dto.cregistropatronal;
            this.cempresa = Dto.cempresa;
            this.bseisanios = Dto.bseisanios;

        }

        #endregion

        #region Propiedades

        public String cCveNumeroUnidad
        {
            set { this.ccvenumerounidad = value; }
            get { return this.ccvenumerounidad; }
        }
        public String cCveDelegacion
        {
            set { this.ccvedelegacion = value; }
            get { return this.ccvedelegacion; }
        }
        public String cCveLocalidad
        {
            set { this.ccvelocalidad = value; }
            get { return this.ccvelocalidad; }
        }
        public String cCveEsquema
        {
            set { this.ccveesquema = value; }
            get { return this.ccveesquema; }
        }
        public String cRegistroPatronal
        {
            set { this.cregistropatronal = value; }
            get { return this.cregistropatronal; }
        }
        public String cEmpresa
        {
            set { this.cempresa = value; }
            get { return this.cempresa; }
        }
        public Boolean bSeisAnios
        {
            set { this.bseisanios = value; }
            get { return this.bseisanios; }
        }
        #endregion


        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            sText += cCveNumeroUnidad + '|';
            sText += cCveDelegacion + '|';
            sText += cCveLocalidad + '|';
            sText += cCveEsquema + '|';
            sText += cRegistroPatronal + '|';
            sText += cEmpresa + '|';
            // Boolean.ToString yields "True" or "False", so a default instance appends
            // "||||||False|".
            sText += bSeisAnios.ToString() + '|';
            return sText;
        }
       

        /// <summary>
        /// Overrides the base reset hook by restoring the same values the field initialisers give:
        /// empty strings and false rather than null. ToString afterwards matches the field part of
        /// a freshly built instance.
        /// </summary>
        public override void StartNullDto()
        {
            ccvenumerounidad = "";
            ccvedelegacion = "";
            ccvelocalidad = "";
            ccveesquema = "";
            cregistropatronal = "";
            cempresa = "";
            bseisanios = false;
        }

   }
}
