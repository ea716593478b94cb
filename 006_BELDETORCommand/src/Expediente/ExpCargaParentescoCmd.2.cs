/*
 * Loads the catalogue of relationship types for authorized persons through
 * ParentescoDao.SEARCH_PARENTESCO_PERSONA_AUTORIZADA. The command takes no input, runs outside a
 * transaction and reports success once the DAO call returns. The list is read through GetResult.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Expediente
{
    public class ExpCargaParentescoCmd : AbstractCmd
    {
        private List<ParentescoDto> listParentescoDto;
        public ExpCargaParentescoCmd()
        {
            
        }
        protected override string GetName()
        {
            return "ExpCargaParentescoCmd";
        }
        protected override string GetArgumentString()
        {
            // With no input to describe, the log text is the result list's ToString, which for
            // List<T> is its type name. The field is null until PerformOperation has filled it.
            return listParentescoDto.ToString();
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

            ParentescoDao dao = new ParentescoDao(sqlConnection, sqlTransaction);            
            listParentescoDto = dao.SEARCH_PARENTESCO_PERSONA_AUTORIZADA();
            resultado = true;
            return resultado;
        }

        public List<ParentescoDto> GetResult()
        {
            return listParentescoDto;
        }

    }
}
