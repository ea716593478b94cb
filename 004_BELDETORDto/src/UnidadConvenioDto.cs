/*
 * Holds the unit, delegation, locality and schema keys together with an employer registration, a
 * company name and a boolean flag. The strings default to "" and the flag defaults to false.
 * Values enter through the full constructor, the copy constructor or the properties. ToString
 * lists all seven after the base text, and StartNullDto resets everything to those defaults
 * instead of to null.
 */
using System;

namespace BELDETOR.Dto
{
    public class UnidadConvenioDto : AbstractDto
    {
        private String ccvenumerounidad = "";
        private String ccvedelegacion = "";
        private String ccvelocalidad = "";
        private String ccveesquema = "";
        private String cregistropatronal = "";
        private String cempresa = "";
        private bool bseisanios = false;


        public UnidadConvenioDto() { }

        /// <summary>
        /// The parameter names match the property names, so this.cCveNumeroUnidad and the rest
        /// assign through the properties, which write to the lowercase fields. Null arguments are
        /// stored as given.
        /// </summary>
        public UnidadConvenioDto(String cCveNumeroUnidad, String cCveDelegacion, String cCveLocalidad, String cCveEsquema,
            String cRegistroPatronal, String cEmpresa, bool bSeisAnios)
        {
            this.cCveNumeroUnidad = cCveNumeroUnidad;
            this.cCveDelegacion = cCveDelegacion;
            this.cCveLocalidad = cCveLocalidad;
            this.cCveEsquema = cCveEsquema;
            this.cRegistroPatronal = cRegistroPatronal;
            this.cEmpresa = cEmpresa;
            this.bSeisAnios = bSeisAnios;
        }
        /// <summary>
        /// Copies the seven fields directly from the source, bypassing the properties, and runs the
        /// implicit parameterless base constructor.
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

        public String cCveNumeroUnidad
        {
            get { return this.ccvenumerounidad; }
            set { this.ccvenumerounidad = value; }
        }

        public String cCveDelegacion
        {
            get { return this.ccvedelegacion; }
            set { this.ccvedelegacion = value; }
        }

        public String cCveLocalidad
        {
            get { return this.ccvelocalidad; }
            set { this.ccvelocalidad = value; }
        }

        public String cCveEsquema
        {
            get { return this.ccveesquema; }
            set { this.ccveesquema = value; }
        }

        public String cRegistroPatronal
        {
            get { return this.cregistropatronal; }
            set { this.cregistropatronal = value; }
        }

        public String cEmpresa
        {
            get { return this.cempresa; }
            set { this.cempresa = value; }
        }

        public bool bSeisAnios
        {
            get { return this.bseisanios; }
            set { this.bseisanios = value; }
        }

        public override string ToString()
        {
            String dtoString = "";
            dtoString += base.ToString();
            dtoString += cCveNumeroUnidad + "|";
            dtoString += cCveDelegacion + "|";
            dtoString += cCveLocalidad + "|";
            dtoString += cCveEsquema + "|";
            dtoString += cRegistroPatronal + "|";
            dtoString += cEmpresa + "|";
            // The flag prints as True or False, so this segment is never empty.
            dtoString += bSeisAnios + "|";

            return dtoString;
        }

        /// <summary>
        /// Despite the override's name, every string goes back to "" and the flag goes back to
        /// false, which are the same values a new instance starts with. ToString afterwards shows
        /// empty segments and False. This override makes no call to base.StartNullDto.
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
