/*
 * Fetches one SalaNinoExtendedDto through SalaNinoDao.GET_DATOS_REPORTE_X_COMPETENCIAS in a
 * non-transactional command and keeps it for GetResult.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaCompetenciasDatosNinoCmd : AbstractCmd
    {
        /// <summary>
        /// Holds a plain SalaNinoDto; only the result field uses the extended type.
        /// </summary>
        private SalaNinoDto dtoSalaNinoExtended;
        private SalaNinoExtendedDto resultSalaNinoExtendedDto;

        public EvDReporteEvaCompetenciasDatosNinoCmd(SalaNinoDto dto)
        {
            this.dtoSalaNinoExtended = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteEvaCompetenciasDatosNinoCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoSalaNinoExtended.ToString();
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
            bool bPerformOp = false;
            SalaNinoDao oDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            resultSalaNinoExtendedDto = oDao.GET_DATOS_REPORTE_X_COMPETENCIAS(dtoSalaNinoExtended);

            // Success depends only on a non-null result. No field is checked, so any returned
            // object counts as success.
            if (resultSalaNinoExtendedDto != null)
            {
                bPerformOp = true;
            }
            else
            {
                bPerformOp = false;
            }

            return bPerformOp;
        }

        /// <summary>
        /// Null if PerformOperation has not run or the DAO returned null.
        /// </summary>
        public SalaNinoExtendedDto GetResult()
        {
            return resultSalaNinoExtendedDto;
        }

        

    }
}
