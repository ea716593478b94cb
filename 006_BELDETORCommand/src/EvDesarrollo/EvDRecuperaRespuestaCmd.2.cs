/*
 * Reads one answer record through EvDRespuestaDao.GET_RESPUESTA_EVALUACION in a non-transactional
 * command and exposes it through GetResultRespuesta.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDRecuperaRespuestaCmd : AbstractCmd
    {
        private EvDRespuestaDto dtoRespuesta;
        private EvDRespuestaDto resultRespuestaDto;
        public EvDRecuperaRespuestaCmd(EvDRespuestaDto dto)
        {
            this.dtoRespuesta = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDRecuperaRespuestaCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoRespuesta.ToString();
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
            // Starts true and is never changed, so PerformOperation reports success even when the
            // DAO finds nothing. The outcome has to be judged from GetResultRespuesta.
            bool bPerformOp = true;
            EvDRespuestaDao oDao = new EvDRespuestaDao(sqlConnection, sqlTransaction);
            resultRespuestaDto = oDao.GET_RESPUESTA_EVALUACION(dtoRespuesta);
            return bPerformOp;
        }

        /// <summary>
        /// Null before PerformOperation runs.
        /// </summary>
        public EvDRespuestaDto GetResultRespuesta()
        {
            return resultRespuestaDto;
        }

    }
}
