/*
 * Retrieves alarm rows from CapturaEvaluacionMenorDao.SEARCH_ALARMA_ESTIMULACION, passing the
 * CargaCapturaEvaluacionDto given to the constructor as the search argument. The rows are kept for
 * GetResultProgramaEstimulacion, and the command returns true only when there is at least one.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;

#endregion

namespace BELDETOR.Command.Alarmas
{
    public class AlertBuscarProgramaEstimulacionCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        private readonly CargaCapturaEvaluacionDto cargaCapturaEvaluacionDto;

        private List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacion;

        #endregion

        #region Constructor

        public AlertBuscarProgramaEstimulacionCmd(CargaCapturaEvaluacionDto dto)
        {
            cargaCapturaEvaluacionDto = dto;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AlertBuscarProgramaEstimulacionCmd";
        }

        protected override string GetArgumentString()
        {
            return cargaCapturaEvaluacionDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean resultado = false;

            var capturaEvaluacionMenorDao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);

            // The DTO is passed as given; no field is set or checked here, since IsValidInput
            // accepts every input.
            listCargaCapturaEvaluacion =
                capturaEvaluacionMenorDao.SEARCH_ALARMA_ESTIMULACION(cargaCapturaEvaluacionDto);
            // An empty list yields false while still being stored.
            if (listCargaCapturaEvaluacion.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        #endregion

        #region Otros Metodos

        /// <summary>
        /// Returns null if PerformOperation has not run.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> GetResultProgramaEstimulacion()
        {
            return listCargaCapturaEvaluacion;
        }

        #endregion
    }
}
