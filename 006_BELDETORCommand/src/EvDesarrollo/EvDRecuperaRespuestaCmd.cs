using System;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    /// <summary>
    /// Comando para Recuperar la respuesta segun la evaluación que se consulta
    /// </summary>
    public class EvDRecuperaRespuestaCmd : AbstractCmd
    {
        private EvDRespuestaDto dtoRespuesta;

        /// <summary>
        /// Set only by PerformOperation.
        /// </summary>
        private EvDRespuestaDto resultRespuestaDto;

        /// <summary>
        /// Comando para Recuperar la respuesta segun la evaluación que se consulta
        /// </summary>
        /// <param name="dto"></param>
        public EvDRecuperaRespuestaCmd(EvDRespuestaDto dto)
        {
            dtoRespuesta = dto;

            bIsEncrypted = true;
        }

        /// <summary>
        /// Regresa el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override String GetName()
        {
            return "EvDRecuperaRespuestaCmd";
        }

        /// <summary>
        /// Regrea la cadena de argumentos
        /// </summary>
        /// <returns></returns>
        protected override String GetArgumentString()
        {
            return dtoRespuesta.ToString();
        }

        /// <summary>
        /// Este metodo no es transaccional
        /// </summary>
        /// <returns></returns>
        protected override Boolean IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida la entrada
        /// </summary>
        /// <returns></returns>
        protected override Boolean IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Ejecuta el comando
        /// </summary>
        protected override Boolean PerformOperation()
        {
            // Success is fixed at true. It does not depend on what GET_RESPUESTA_EVALUACION
            // returns, so callers must check GetResultRespuesta themselves.
            Boolean result = true;
            EvDRespuestaDao daoRespuesta = new EvDRespuestaDao(sqlConnection, sqlTransaction);
            resultRespuestaDto = daoRespuesta.GET_RESPUESTA_EVALUACION(dtoRespuesta);
            
            return result;
        }

        /// <summary>
        /// Obtiene el resultado de la consulta
        /// </summary>
        /// <returns></returns>
        public EvDRespuestaDto GetResultRespuesta()
        {
            // Null until PerformOperation has run, and otherwise exactly what the DAO returned.
            return resultRespuestaDto;
        }

    }
}
