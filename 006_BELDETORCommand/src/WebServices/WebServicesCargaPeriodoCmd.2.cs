/*
 * Loads the list of periods through RRE_VigengiaDerechosCierresDao.SEARCH_CARGA_PERIODO with the
 * encryption key open and returns it from GetResult. The command takes no input, so
 * GetArgumentString returns an empty string.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesCargaPeriodoCmd : AbstractCmd
    {
        private List<PeriodoVigenteDto> listPeriodosDto;

        public WebServicesCargaPeriodoCmd() : base()
        {
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesCargaPeriodoCmd";
        }

        protected override String GetArgumentString()
        {
            return "";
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
            RRE_VigengiaDerechosCierresDao rre_vigenciaderecho_cierre = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            listPeriodosDto = rre_vigenciaderecho_cierre.SEARCH_CARGA_PERIODO();
            // An empty list only makes PerformOperation return false. No error is recorded, and
            // because the command is not transactional, nothing else changes.
            if (listPeriodosDto.Count > 0)
                bSuccess = true;
            else
                bSuccess = false;

            return bSuccess;
        }//Fin Peform

        public List<PeriodoVigenteDto> GetResult()
        {
            return listPeriodosDto;
        }

    }//Fin del commando


}
