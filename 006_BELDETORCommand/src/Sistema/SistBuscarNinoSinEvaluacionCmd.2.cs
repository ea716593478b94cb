/*
 * Runs EvDTipoEvaluacionDao.SEARCH_EVALUACION_NINO_CIERRE_MES with the
 * EvDTipoEvaluacionExtendedDto passed to the constructor and keeps the rows for
 * GetResultNinosSinEvaluacion. The command reports true only when at least one row comes back, so
 * false means the search was empty rather than that it failed.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Sistema;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarNinoSinEvaluacionCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private EvDTipoEvaluacionExtendedDto evaluacionExtendedDto;
        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        private List<EvDTipoEvaluacionExtendedDto> listEvaluacionExtendedDto;
        #endregion

        public SistBuscarNinoSinEvaluacionCmd(EvDTipoEvaluacionExtendedDto dto) {
            evaluacionExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistBuscarNinoSinEvaluacionCmd";
        }

        protected override string GetArgumentString()
        {
            return evaluacionExtendedDto.ToString();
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
            bool Result = false;

            EvDTipoEvaluacionDao evaluacionDao = new EvDTipoEvaluacionDao(sqlConnection, sqlTransaction);
            listEvaluacionExtendedDto = evaluacionDao.SEARCH_EVALUACION_NINO_CIERRE_MES(evaluacionExtendedDto);

            // Count is read without a null check, so the DAO must return a list. Example: 0 rows
            // gives false and 3 rows give true.
            if (listEvaluacionExtendedDto.Count > 0)
            {
                Result = true;
            }
            else
            {
                Result = false;
            }

            return Result;
        }

        /// <summary>
        /// Returns the same list instance; it is empty when the command returned false.
        /// </summary>
        public List<EvDTipoEvaluacionExtendedDto> GetResultNinosSinEvaluacion()
        {
            return listEvaluacionExtendedDto;
        }


    }
}
