/*
 * Reads EvDTipoEvaluacionExtendedDto rows for the constructor's dto through
 * EvDTipoEvaluacionDao.SEARCH_TIPO_EVALUACION, outside a transaction. PerformOperation succeeds
 * only when at least one row comes back, and GetResult returns the list it stored.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Sistema;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaDatosTipoEvaluacionCmd : AbstractCmd
    {
        EvDTipoEvaluacionExtendedDto dtoEvDTipoEvaluacion = null;
        /// <summary>
        /// Null until PerformOperation assigns it; after that it may be an empty list.
        /// </summary>
        List<EvDTipoEvaluacionExtendedDto> listEvDTipoEvaluacion;

        public EvDCargaDatosTipoEvaluacionCmd(BELDETOR.Dto.Sistema.EvDTipoEvaluacionExtendedDto dto)
        {
            this.dtoEvDTipoEvaluacion = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDCargaDatosTipoEvaluacionCmd";
        }
        protected override string GetArgumentString()
        {
            // The constructor's dto must be non-null, or ToString throws here.
            return dtoEvDTipoEvaluacion.ToString();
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
            BELDETOR.Dao.EvDTipoEvaluacionDao programaEvaMenorDao = new BELDETOR.Dao.EvDTipoEvaluacionDao(this.sqlConnection, this.sqlTransaction);
            listEvDTipoEvaluacion = programaEvaMenorDao.SEARCH_TIPO_EVALUACION(dtoEvDTipoEvaluacion);
            // One or more rows give true and zero give false. The list is stored before this test,
            // so GetResult returns it in both cases.
            if (listEvDTipoEvaluacion.Count > 0)
                bResult = true;
            else
                bResult = false;
            return bResult;
        }

        public List<BELDETOR.Dto.Sistema.EvDTipoEvaluacionExtendedDto> GetResult()
        {
            return listEvDTipoEvaluacion;
        }
    }
}
