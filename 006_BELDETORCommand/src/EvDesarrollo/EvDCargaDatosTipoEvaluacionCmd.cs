/*
 * Runs EvDTipoEvaluacionDao.SEARCH_TIPO_EVALUACION with an EvDTipoEvaluacionExtendedDto as the
 * filter. It keeps the resulting list of the same type for GetResult. The command succeeds only
 * when the list holds at least one entry. It is declared non-transactional, is encrypted, and
 * accepts every input.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Sistema;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaDatosTipoEvaluacionCmd : AbstractCmd
    {

        private EvDTipoEvaluacionExtendedDto dtoEvDTipoEvaluacion;

        /// <summary>
        /// Null until PerformOperation runs, then the DAO's list.
        /// </summary>
        private List<EvDTipoEvaluacionExtendedDto> listEvDTipoEvaluacion;

        public EvDCargaDatosTipoEvaluacionCmd(EvDTipoEvaluacionExtendedDto dto)
        {
            dtoEvDTipoEvaluacion = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            EvDTipoEvaluacionDao cargaDao = new EvDTipoEvaluacionDao(sqlConnection, sqlTransaction);
            listEvDTipoEvaluacion = cargaDao.SEARCH_TIPO_EVALUACION(dtoEvDTipoEvaluacion);

            // Needs a non-null list from the DAO. For example, three types give true, and none
            // gives false while the empty list is still kept.
            if (listEvDTipoEvaluacion.Count > 0)
                bResult = true;
            else
                bResult = false;

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDCargaDatosTipoEvaluacionCmd");
        }

        protected override string GetArgumentString()
        {
            // Needs a non-null DTO, since ToString is called on it.
            return (dtoEvDTipoEvaluacion.ToString());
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

        public List<EvDTipoEvaluacionExtendedDto> GetResult()     
        {
            return listEvDTipoEvaluacion;       
        }
    }
}
