/*
 * Reinstates an existing staff member in one transactional command. It builds an entry record for
 * the member's CURP, stamped with the current month and year, and inserts it. It then marks the
 * member active and, when a room key is present, opens a room assignment dated today. All three
 * DAOs share the command's sqlConnection and sqlTransaction, and each step runs only after the
 * previous one succeeds.
 */
using System;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalAceptarActivarCmd : AbstractCmd
    {
        private PersonalDto personalDto;

        public PersonalAceptarActivarCmd(PersonalDto dto)
        {
            this.personalDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalAceptarActivarCmd";
        }

        protected override string GetArgumentString()
        {
            return personalDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// A failed entry insert or a failed activation adds "No fue posible el reingreso del
        /// personal." and returns false at once. A failed room insert returns false with no
        /// message. An empty sCveNumeroSala skips the room step and yields true.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);

            PersonalIngresoDao personalIngresoDao = new PersonalIngresoDao(sqlConnection, sqlTransaction);
            PersonalSalaDao personalSalaDao = new PersonalSalaDao(sqlConnection, sqlTransaction);

            PersonalIngresoDto personalIngresoDto = new PersonalIngresoDto();
            PersonalSalaDto personalSalaDto = new PersonalSalaDto();

            //Se crean datos para ingreso
            personalIngresoDto.sCurp = personalDto.sCurp;
            // The "0#" custom format pads the month to two digits: March gives "03", November
            // gives "11".
            personalIngresoDto.sMes = DateTime.Now.Month.ToString("0#");
            personalIngresoDto.sAnio = DateTime.Now.Year.ToString();
            // The folio comes from CREATE_OID, called with the partly filled DTO before any
            // insert. A value outside the Int16 range makes Convert.ToInt16 throw
            // OverflowException.
            personalIngresoDto.siFolio = Convert.ToInt16(personalIngresoDao.CREATE_OID(personalIngresoDto));

            if (personalIngresoDao.INSERT_PERSONAL_INGRESO(personalIngresoDto))
            {
                if (personalDao.UPDATE_ACTIVAR_PERSONAL(personalDto))
                {
                    if (!String.IsNullOrEmpty(personalDto.sCveNumeroSala))
                    {
                        personalSalaDto.sCurp = personalDto.sCurp;
                        personalSalaDto.sCveNumeroSala = personalDto.sCveNumeroSala;
                        // Round-tripping through the short date string drops the time of day, so
                        // the assignment starts at midnight today.
                        personalSalaDto.dFechaIncio = Convert.ToDateTime(DateTime.Now.ToShortDateString());
                        bResultado = personalSalaDao.INSERT_PERSONAL_SALA(personalSalaDto);
                    }
                    else
                    {
                        bResultado = true;
                    }
                }
                else
                {
                    this.AddValidationError("No fue posible el reingreso del personal.");
                    return false;
                }
            }
            else
            { 
                this.AddValidationError("No fue posible el reingreso del personal.");
                return false;
            }

            return bResultado;
        }
    }
}
