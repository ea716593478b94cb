/*
 * Asks RRE_VigengiaDerechosCierresDao.VERIFICA_CIERRA_PERIODO about the given VigenciaDto with the
 * encryption key open. The command stores no result and has no getter.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesVerificaCierraPeriodo : AbstractCmd
    {
        private VigenciaDto vigenciaDto;

        public WebServicesVerificaCierraPeriodo(VigenciaDto dto)
            : base()
        {
            this.vigenciaDto = dto;
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesVerificaCierraPeriodo";
        }

        protected override String GetArgumentString()
        {
            return vigenciaDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean bSuccess = false;
            RRE_VigengiaDerechosCierresDao periodo_dao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            // Because the command is not transactional, this boolean does not reach the caller,
            // who sees only errors in the list returned by Execute.
            bSuccess = periodo_dao.VERIFICA_CIERRA_PERIODO(vigenciaDto);
         

            return bSuccess;
        }//Fin Peform

     

    }//Fin del commando


}
