/*
 * Extends PersonalIdiomasDto with a string sDescIdioma and a short iAccionRegistro, both settable;
 * ToString and StartNullDto add only sDescIdioma to the base behaviour.
 */
namespace BELDETOR.Dto.Personal
{
    using BELDETOR.Dto;

    public class PersonalIdiomasExtendedDto : PersonalIdiomasDto
    {
        private short iaccionRegistro = 0;
        private string sdescIdioma = "";

        public PersonalIdiomasExtendedDto() { }

        /// <summary>
        /// The base copy constructor handles the inherited state before sDescIdioma is copied.
        /// </summary>
        public PersonalIdiomasExtendedDto(PersonalIdiomasExtendedDto dto) : base(dto)
        {
            this.sdescIdioma = dto.sdescIdioma;
        }

        public short iAccionRegistro
        {
            get { return this.iaccionRegistro; }
            set { this.iaccionRegistro = value; }
        }

        public string sDescIdioma
        {
            get { return this.sdescIdioma; }
            set { this.sdescIdioma = value; }
        }

        /// <summary>
        /// A null sDescIdioma adds only "|" after the base text.
        /// </summary>
        public override string ToString()
        {
            string str = "";
            str += base.ToString();
            return (str + this.sDescIdioma + "|");
        }

        public override void StartNullDto()
        {
            this.sDescIdioma= null;
            base.StartNullDto();
        }
    }
}
