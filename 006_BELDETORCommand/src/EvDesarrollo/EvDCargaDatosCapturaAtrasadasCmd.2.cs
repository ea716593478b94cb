/*
 * Loads CargaCapturaEvaluacionDto rows from
 * CapturaEvaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS for the constructor's dto,
 * outside a transaction. The list is kept in a field that GetResult returns. PerformOperation
 * succeeds only when that list is non-empty, so GetResult must be called after PerformOperation.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaDatosCapturaAtrasadasCmd : AbstractCmd
    {
        CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion = null;
        /// <summary>
        /// Null before PerformOperation; afterwards it holds the DAO's list, possibly empty.
        /// </summary>
        List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacionDto;

        public EvDCargaDatosCapturaAtrasadasCmd(BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto dto)
        {
            this.dtoCargaCapturaEvaluacion = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDCargaDatosCapturaAtrasadasCmd";
        }
        protected override string GetArgumentString()
        {
            // The constructor's dto must not be null, or ToString throws here.
            return dtoCargaCapturaEvaluacion.ToString();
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
            bool bResult = false;
            BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao capturaEvaluacionMenorDao = new BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao(this.sqlConnection, this.sqlTransaction);
            listCargaCapturaEvaluacionDto = capturaEvaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS(dtoCargaCapturaEvaluacion);
            // Zero rows give false and any positive count gives true. The list is kept either way.
            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }
            return bResult;
        }
        public List<CargaCapturaEvaluacionDto> GetResult()
        {
            return listCargaCapturaEvaluacionDto;
        }
    }
}
