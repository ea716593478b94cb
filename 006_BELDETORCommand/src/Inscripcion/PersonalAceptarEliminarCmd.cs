/*
 * Removes a staff member in one transaction, using only the CURP to build the withdrawal record
 * and the room record. A PersonalBaja row is inserted first. Only when that insert succeeds is the
 * room link updated, if the member has a room, and then the status is set to 0 and DELETE_PERSONAL
 * is called. If the insert fails, a validation error is added and no other write runs.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Inscripcion
{
    public class PersonalAceptarEliminarCmd : AbstractCmd
    {
        private PersonalDto personalDto = new PersonalDto();

        public PersonalAceptarEliminarCmd(PersonalDto personalDto)
        {
            this.personalDto = personalDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalAceptarEliminarCmd";
        }

        protected override string GetArgumentString()
        {
            return this.personalDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            Boolean bValid = false;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            PersonalSalaDao personalSalaDao = new PersonalSalaDao(sqlConnection, sqlTransaction);
            PersonalBajaDao obPersonalBajaD = new PersonalBajaDao(this.sqlConnection, this.sqlTransaction);
            PersonalBajaDto ObPersonalBajaDto = new PersonalBajaDto();
            ObPersonalBajaDto.sCurp = personalDto.sCurp;
            PersonalSalaDto perSalaDto = new PersonalSalaDto();
            perSalaDto.sCurp = personalDto.sCurp;
            // Every later write depends on the withdrawal row being inserted first.
            if (obPersonalBajaD.INSERT_PERSONAL_BAJA(ObPersonalBajaDto).Equals(true))
            {
                bValid = true;
                // When the room number is null or empty, the room update is skipped and bValid
                // stays true for the delete step.
                if (string.IsNullOrEmpty(personalDto.sCveNumeroSala) == false)
                {
                    bValid = personalSalaDao.UPDATE_PERSONAL_SALA(perSalaDto);
                }
                // The status is set to 0 on the caller's DTO before that same DTO is passed to
                // DELETE_PERSONAL.
                personalDto.siEstatus = 0;
                // The value returned is true only when both the room update and DELETE_PERSONAL
                // succeed.
                bValid = bValid && personalDao.DELETE_PERSONAL(personalDto);
            }
            else
            {
                this.AddValidationError("No es posible dar de baja al personal.");
                bValid = false;
            }
            return bValid;
        }
    }
}
