/*
 * Reads the current period through RRE_VigengiaDerechosCierresDao.GET_PERIODO_VIGENTE with the
 * encryption key open and returns it from GetResult. It takes no input.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesConsultaPeriodoVigenteCmd : AbstractCmd
    {
        private PeriodoVigenteDto dtoPeriodoVigente;

        public WebServicesConsultaPeriodoVigenteCmd()
            : base()
        {
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesConsultaPeriodoVigenteCmd";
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
            dtoPeriodoVigente = rre_vigenciaderecho_cierre.GET_PERIODO_VIGENTE();
            // A null result means no current period was found; it adds no error, so GetResult
            // returns null and the error list stays empty.
            if (dtoPeriodoVigente != null)
              bSuccess = true;
            else
            {
                bSuccess = false;
            }

            return bSuccess;
        }//Fin Peform

        public PeriodoVigenteDto GetResult()
        {
            return dtoPeriodoVigente;
        }

    }//Fin del commando


}
