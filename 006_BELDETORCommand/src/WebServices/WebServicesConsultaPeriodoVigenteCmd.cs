/*
 * Retrieves a single PeriodoVigenteDto through RRE_VigengiaDerechosCierresDao.GET_PERIODO_VIGENTE
 * with the encryption key open and no transaction, and keeps it for GetResult.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesConsultaPeriodoVigenteCmd : AbstractCmd
    {
        private PeriodoVigenteDto dtoPeriodoVigente;

        public WebServicesConsultaPeriodoVigenteCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesConsultaPeriodoVigenteCmd";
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
            dtoPeriodoVigente = oDao.GET_PERIODO_VIGENTE();

            // A missing period adds no error, so a null from GetResult is the only sign that none
            // was found.
            if (dtoPeriodoVigente != null)
                operationResult = true;
            else
            {
                operationResult = false;
            }
            
            return operationResult;
        }

        public PeriodoVigenteDto GetResult()
        {
            return dtoPeriodoVigente;
        }

    }
}
