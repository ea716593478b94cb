/*
 * Runs EvDTipoEvaluacionDao.SEARCH_EVALUACION_NINO_CIERRE_MES without a transaction, using the
 * criteria DTO given at construction, and keeps the list for GetResultNinosSinEvaluacion. The
 * command reports success only when at least one row comes back.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Sistema;
using BELDETOR.Dao;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarNinoSinEvaluacionCmd : AbstractCmd
    {
        private EvDTipoEvaluacionExtendedDto evaluacionExtendedDto;
        /// <summary>
        /// Null before execution; after PerformOperation it always refers to the DAO's list, which
        /// may be empty.
        /// </summary>
        private List<EvDTipoEvaluacionExtendedDto> listEvaluacionExtendedDto;

        public SistBuscarNinoSinEvaluacionCmd(EvDTipoEvaluacionExtendedDto dto)
        {
            evaluacionExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistBuscarNinoSinEvaluacionCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return evaluacionExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        //Validamos los datos de entrada
        protected override bool IsValidInput()
        {
            return true;
        }

        //Ejecutamos la operación en la base de datos
        protected override bool PerformOperation()
        {
            bool bres = false;

            EvDTipoEvaluacionDao dao;

            dao = new EvDTipoEvaluacionDao(sqlConnection, sqlTransaction);
            listEvaluacionExtendedDto = dao.SEARCH_EVALUACION_NINO_CIERRE_MES(evaluacionExtendedDto);
            // Zero rows gives false with no validation error, so code that needs the rows should
            // read them through the getter and not rely on the return value alone.
            if (listEvaluacionExtendedDto.Count > 0)
            {
                bres = true;
            }
            else
            {
                bres = false;
            }

            return bres;
        }

        public List<EvDTipoEvaluacionExtendedDto> GetResultNinosSinEvaluacion()
        {
            return listEvaluacionExtendedDto;
        }
    }
}
