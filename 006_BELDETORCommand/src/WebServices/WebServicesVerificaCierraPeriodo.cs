/*
 * Runs the VERIFICA_CIERRA_PERIODO check for a VigenciaDto through RRE_VigengiaDerechosCierresDao,
 * with the encryption key open and outside any transaction.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesVerificaCierraPeriodo : AbstractCmd
    {
        private VigenciaDto vigenciaDto;

        public WebServicesVerificaCierraPeriodo(VigenciaDto dto)
        {
            vigenciaDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesVerificaCierraPeriodo";
        }

        protected override string GetArgumentString()
        {
            return vigenciaDto.ToString();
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
            // Execute uses this flag only for transactional commands. Callers therefore see errors
            // in the list but not the check's boolean outcome.
            operationResult = oDao.VERIFICA_CIERRA_PERIODO(vigenciaDto);
           
            return operationResult;
        }
    }
}
