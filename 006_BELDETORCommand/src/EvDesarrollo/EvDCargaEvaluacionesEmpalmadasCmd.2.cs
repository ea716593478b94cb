/*
 * Reads CargaEvaluacionesEmpalmadasDto rows from
 * CargaEvaluacionesEmpalmadasDao.SEARCH_DATOS_EVALUACIONES_EMPALMADAS by passing the constructor's
 * dto, without a transaction. It keeps the list for GetResult and succeeds only when the list is
 * non-empty.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dto;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaEvaluacionesEmpalmadasCmd : AbstractCmd
    {
        CargaEvaluacionesEmpalmadasDto dtoCargaCapturaEvaluacion = null;
        /// <summary>
        /// Its element type matches the input dto type. It is null until PerformOperation runs,
        /// then holds the DAO's list.
        /// </summary>
        List<CargaEvaluacionesEmpalmadasDto> listCargaCapturaEvaluacionDto;

        public EvDCargaEvaluacionesEmpalmadasCmd(BELDETOR.Dto.EvDesarrollo.CargaEvaluacionesEmpalmadasDto dto)
        {
            this.dtoCargaCapturaEvaluacion = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDCargaEvaluacionesEmpalmadasCmd";
        }
        protected override string GetArgumentString()
        {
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
            // Stays false unless the query returns rows. An empty result is a false outcome, not
            // an error raised here.
            bool bResult = false;
            BELDETOR.Dao.EvDesarrollo.CargaEvaluacionesEmpalmadasDao capturaEvaluacionMenorDao = new BELDETOR.Dao.EvDesarrollo.CargaEvaluacionesEmpalmadasDao(this.sqlConnection, this.sqlTransaction);
            listCargaCapturaEvaluacionDto = capturaEvaluacionMenorDao.SEARCH_DATOS_EVALUACIONES_EMPALMADAS(dtoCargaCapturaEvaluacion);
            // Example: one row gives true, while zero rows give false and GetResult still returns
            // the empty list.
            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
                bResult = true;
            }            
            return bResult;
        }
        public List<CargaEvaluacionesEmpalmadasDto> GetResult()
        {
            return listCargaCapturaEvaluacionDto;
        }
    }
}
