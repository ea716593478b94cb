/*
 * Pairs a field id with a field name, both starting as empty strings, and prints them after the
 * base text as "id|name|". The two other constructors only set or copy both strings.
 */
using System;

namespace BELDETOR.Dto
{
    public class ComponenteDto : AbstractDto
    {
        public ComponenteDto()
            : base()
        {

        }

        public ComponenteDto(String sidCampo, String snomCampo)
        {
            this.sidCampo = sidCampo;
            this.snomCampo = snomCampo;
        }

        public ComponenteDto(ComponenteDto dto)
        {
            this.sidCampo = dto.sidCampo;
            this.snomCampo = dto.snomCampo;
        }

        private String sidCampo = "";
        private String snomCampo = "";

        public String sIdCampo
        {
            get { return sidCampo; }
            set { this.sidCampo = value; }
        }

        public String sNomCampo
        {
            get { return snomCampo; }
            set { this.snomCampo = value; }
        }

        /// <summary>
        /// The setters accept null, which prints as nothing, so a null id and a null name yield the
        /// base text plus "||".
        /// </summary>
        public override string ToString()
        {
            String asResultado = "";
            asResultado += base.ToString();
            asResultado += sIdCampo + "|";
            asResultado += sNomCampo + "|";

            return asResultado;
        }

    }

}
