/*
 * Adds a flag and a string to NinoDto, copying the inherited part through NinoDto's copy
 * constructor and appending both values to the inherited text.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    public class NinoExtendedInscripcionDto : NinoDto
    {
        private Boolean benableCboSalaInicial = false;
        private string scveNumeroSala = "";

        public NinoExtendedInscripcionDto()
        {
        }

        /// <summary>
        /// base(dto) runs first, so the NinoDto part is filled before these two fields.
        /// </summary>
        public NinoExtendedInscripcionDto(NinoExtendedInscripcionDto dto):base(dto)
        {
            this.benableCboSalaInicial = dto.benableCboSalaInicial;
            this.scveNumeroSala = dto.scveNumeroSala;
        }

        //*******************get and sets

        public Boolean bEnableCboSalaInicial
        {
            get { return benableCboSalaInicial; }
            set { this.benableCboSalaInicial = value; }
        }

        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }

        public override string ToString()
        {

            String lcCadena = "";

            lcCadena += base.ToString();
            // Boolean.ToString gives True or False, so an enabled flag with sala 2 appends
            // True|2|.
            lcCadena += this.bEnableCboSalaInicial.ToString() + "|";
            lcCadena += this.sCveNumeroSala + "|";

            return lcCadena;
        }

    }
}
