/*
 * Fetches the evaluation rows that match an EvDProgramacionNinoExamenDto through
 * SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR. It keeps them for the caller, who reads them with
 * GetResult after the command has run. PerformOperation reports success only when at least one row
 * came back. The lookup is declared non-transactional, and every input passes validation.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDBuscarEvaluacionesEliminarCmd : AbstractCmd
    {

        private EvDProgramacionNinoExamenDto evDProgramacionNinoExamenDto;

        /// <summary>
        /// Null until PerformOperation runs. Afterwards it holds the list the DAO returned, whether
        /// empty or not.
        /// </summary>
        private List<EvDProgramacionNinoExamenExtendedDto> listEvDProgramacionNinoExamenDto;
        
        public EvDBuscarEvaluacionesEliminarCmd(EvDProgramacionNinoExamenDto dto)
        {
            evDProgramacionNinoExamenDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            EvDProgramacionNinoExamenDao dao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            listEvDProgramacionNinoExamenDto = dao.SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR(evDProgramacionNinoExamenDto);


            // Assumes the DAO returns a list, not null. For example, three matching rows give
            // true, while zero rows give false and GetResult still returns the empty list.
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

        protected override string GetName()
        {
            return ("EvDBuscarEvaluacionesEliminarCmd");
        }

        protected override string GetArgumentString()
        {
            return (evDProgramacionNinoExamenDto.ToString());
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

        public List<EvDProgramacionNinoExamenExtendedDto> GetResult()     
        {
            // Returns the stored reference itself, so callers that change the list change the
            // command's copy too.
            return listEvDProgramacionNinoExamenDto;       
        }
    }
}
