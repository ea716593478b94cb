/*
 * Extends the professional-experience DTO with a short action code and a period string. Its copy,
 * ToString and StartNullDto all defer to the base class, and only StartNullDto touches a field of
 * its own.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto.Personal
{
    public class PersonalExperienciaProfesionalExtendedDto : PersonalExperienciaProfesionalDto
    {
        short iaccionRegistro = 0;
        string speriodo = "";
        
        public PersonalExperienciaProfesionalExtendedDto()
        { }

        /// <summary>
        /// Only base(dto) runs, so the copy's iaccionRegistro and speriodo stay at 0 and ""
        /// whatever dto holds.
        /// </summary>
        public PersonalExperienciaProfesionalExtendedDto(PersonalExperienciaProfesionalExtendedDto dto):base(dto)
        {
          
        }

        public short iAccionRegistro
        {
            get { return iaccionRegistro; }
            set { iaccionRegistro = value; }
        }

        public string sPeriodo
        {
            get { return speriodo; }
            set { speriodo = value; }
        }
        
        /// <summary>
        /// Returns exactly the base class's text; iAccionRegistro and sPeriodo don't appear in it.
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
           
            return S;
        }

        #region [NULL]

        /// <summary>
        /// Nulls speriodo and then lets the base null its five descriptive strings. iaccionRegistro
        /// is a short and keeps its value.
        /// </summary>
        public override void StartNullDto()
        {
            speriodo = null;
            base.StartNullDto();
        }

        #endregion

    }
}
