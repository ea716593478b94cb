/*
 * Loads the cancellation-reason list through MotivoCancelacionDao for the caller to read with
 * GetResult. The constructor sets the inherited bIsEncrypted flag to false. PerformOperation
 * returns true only for a non-empty list.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Command;
using BELDETOR.Dao;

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
            bool resultado = false;
            MotivoCancelacionDao motivoCancelacionDao = new MotivoCancelacionDao(sqlConnection, sqlTransaction);
            listMotivoCancelacionDto = motivoCancelacionDao.SEARCH_MOTIVO_CANCELACION();
            // An empty list yields false, and GetResult then returns that empty list. If
            // PerformOperation never ran, GetResult returns null.
            if (listMotivoCancelacionDto.Count > 0)
                resultado = true;
            else
                resultado = false;

            return resultado;
        }
        public List<MotivoCancelacionDto> GetResult()
        {
            return listMotivoCancelacionDto;
        }
    }
}
