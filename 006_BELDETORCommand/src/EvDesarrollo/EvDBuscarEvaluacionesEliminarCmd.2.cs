/*
 * Looks up evaluations for an EvDProgramacionNinoExamenDto through
 * SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR, without a transaction. PerformOperation stores the
 * DAO's list in a field and reports success only when the list holds rows. GetResult hands back
 * that same list, so it must be read after PerformOperation has run.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Dao;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDBuscarEvaluacionesEliminarCmd : AbstractCmd
    {
        BELDETOR.Dto.EvDProgramacionNinoExamenDto evDProgramacionNinoExamenDto;
        /// <summary>
        /// Null until PerformOperation runs; after that it holds the DAO's list, whether empty or
        /// not.
        /// </summary>
        List<EvDProgramacionNinoExamenExtendedDto> listEvDProgramacionNinoExamenDto;

        public EvDBuscarEvaluacionesEliminarCmd(BELDETOR.Dto.EvDProgramacionNinoExamenDto dto)
        {
            this.evDProgramacionNinoExamenDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDBuscarEvaluacionesEliminarCmd";
        }
        protected override string GetArgumentString()
        {
            // Requires a non-null dto from the constructor, or ToString throws here.
            return evDProgramacionNinoExamenDto.ToString();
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

            
            BELDETOR.Dao.EvDProgramacionNinoExamenDao evDProgramacionNinoExamenDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);
            listEvDProgramacionNinoExamenDto = evDProgramacionNinoExamenDao.SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR(evDProgramacionNinoExamenDto);
            // Example: zero rows yield false and three rows yield true. In both cases the list
            // stays in the field for GetResult.
            if (listEvDProgramacionNinoExamenDto.Count > 0)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }
            return bResult;

        }

        public List<EvDProgramacionNinoExamenExtendedDto> GetResult()
        {
            return listEvDProgramacionNinoExamenDto;

        }
    }
}
