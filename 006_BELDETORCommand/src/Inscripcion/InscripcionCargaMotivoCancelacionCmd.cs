/*
 * Loads the catalogue of cancellation reasons through MotivoCancelacionDao with no filter, as a
 * non-transactional command. PerformOperation keeps the list in a field and returns true only when
 * at least one reason exists. GetResult then returns that same list, which may be empty.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCargaMotivoCancelacionCmd : AbstractCmd
    {
        private List<MotivoCancelacionDto> listMotivoCancelacionDto;

        public InscripcionCargaMotivoCancelacionCmd()
        {
            bIsEncrypted = false;
        }

        protected override string GetName()
        {
            return "InscripcionCargaMotivoCancelacionCmd";
        }
        protected override string GetArgumentString()
        {
            return "";
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool result = false;
           
            MotivoCancelacionDao motivoCancelacionDao = new MotivoCancelacionDao(sqlConnection, sqlTransaction);
            // The list is read for Count straight away, so PerformOperation expects the DAO to
            // hand back a list object, possibly empty.
            listMotivoCancelacionDto = motivoCancelacionDao.SEARCH_MOTIVO_CANCELACION();
            if (listMotivoCancelacionDto.Count>0)
                result = true;
            else
                result = false;
            return result;
        }
        /// <summary>
        /// Returns null if called before PerformOperation has run, since the field is assigned only
        /// there.
        /// </summary>
        public List<MotivoCancelacionDto> GetResult()
        {
            return listMotivoCancelacionDto;

        }
    }
}
