/*
 * Reads a list of PeriodoVigenteDto through RRE_VigengiaDerechosCierresDao.SEARCH_CARGA_PERIODO
 * with the encryption key open, outside any transaction, and keeps it for GetResult.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesCargaPeriodoCmd : AbstractCmd
    {
        private List<PeriodoVigenteDto> listPeriodosDto;

        public WebServicesCargaPeriodoCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesCargaPeriodoCmd";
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
            bool operationResult = false;

            RRE_VigengiaDerechosCierresDao oDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            listPeriodosDto = oDao.SEARCH_CARGA_PERIODO();
            
            // An empty list gives false but adds no error, so callers must check the list's size
            // rather than the exception list. A null list would throw and be reported as a general
            // error.
            if (listPeriodosDto.Count > 0)
                operationResult = true;
            else
                operationResult = false;

            return operationResult;
        }

        public List<PeriodoVigenteDto> GetResult()
        {
            return listPeriodosDto;
        }

        
    }
}
