/*
 * Fetches CargaCapturaEvaluacionDto rows through
 * CapturaEvaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION for the
 * constructor's dto, outside a transaction. It keeps the rows for GetResult and reports success
 * only when rows were found.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaEvaluacionXTipoEvaluacionCmd : AbstractCmd
    {
        CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion = null;
        /// <summary>
        /// Null before PerformOperation; afterwards it holds the DAO's list, kept even when empty.
        /// </summary>
        List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacionDto;

        public EvDCargaEvaluacionXTipoEvaluacionCmd(BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto dto)
        {
            this.dtoCargaCapturaEvaluacion = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDCargaEvaluacionXTipoEvaluacionCmd";
        }
        protected override string GetArgumentString()
        {
            // Throws if the constructor was given null, because ToString is called on the stored
            // dto.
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
            // Starts false and is set true only for a non-empty list, so no else branch is needed.
            bool bResult = false;
            BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao capturaEvaluacionMenorDao = new BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao(this.sqlConnection, this.sqlTransaction);
            listCargaCapturaEvaluacionDto = capturaEvaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION(dtoCargaCapturaEvaluacion);
            // Example: two rows give true, while zero rows leave the initial false.
            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
                bResult = true;
            }
            return bResult;
        }
        public List<CargaCapturaEvaluacionDto> GetResult()
        {
            return listCargaCapturaEvaluacionDto;
        }
    }
}
