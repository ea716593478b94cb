/*
 * Fetches capture data filtered by evaluation type through
 * CapturaEvaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION. It keeps the rows
 * for GetResult. The result flag starts false and becomes true only when the DAO list has at least
 * one row. The command is encrypted, non-transactional, and accepts every input.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaEvaluacionXTipoEvaluacionCmd : AbstractCmd
    {

        private CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion;

        /// <summary>
        /// Null before PerformOperation runs.
        /// </summary>
        private List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacionDto;

        public EvDCargaEvaluacionXTipoEvaluacionCmd(CargaCapturaEvaluacionDto dto)
        {
            dtoCargaCapturaEvaluacion = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            CapturaEvaluacionMenorDao cargaDao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            listCargaCapturaEvaluacionDto = cargaDao.SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION(dtoCargaCapturaEvaluacion);


            // There is no else branch because bResult is already false. An empty list leaves it
            // false. A null list from the DAO would throw here instead of returning false.
            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
                bResult = true;               
            }
           

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDCargaEvaluacionXTipoEvaluacionCmd");
        }

        protected override string GetArgumentString()
        {
            return (dtoCargaCapturaEvaluacion.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }

        public List<CargaCapturaEvaluacionDto> GetResult()     
        {
            return listCargaCapturaEvaluacionDto;       
        }
    }
}
