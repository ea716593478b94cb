/*
 * Creates an evaluation schedule for one enrolled child inside a transaction. PerformOperation
 * delegates to GeneraProgramacionMenor. That method calls one of two DAO creation methods, chosen
 * by whether the input record carries an exam key, and passes the call's boolean result straight
 * back.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.EvDesarrollo
{
    /// <summary>
    /// Programa una evaluación para un menor inscrito 
    /// </summary>
    public class EvDProgramaEvaluacionCmd : AbstractCmd
    {
        private EvDProgramacionNinoExamenDto evDProNinoExamen = new EvDProgramacionNinoExamenDto();

        /// <summary>
        /// Programa una evaluación para un menor inscrito
        /// </summary>
        /// <param name="dto"></param>
        public EvDProgramaEvaluacionCmd(EvDProgramacionNinoExamenDto dto)
        {
            evDProNinoExamen = dto;
            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDProgramaEvaluacionCmd";
        }

        protected override String GetArgumentString()
        {
            return evDProNinoExamen.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true only when the chosen DAO creation call returned true.
        /// </summary>
        protected override Boolean PerformOperation()
        {
            Boolean result = false;

            if (GeneraProgramacionMenor())
            {
                result = true;
            }

            return result;
        }

        /// <summary>
        /// Ejecuta store de Crear evaluación Manual 
        /// </summary>
        /// <returns></returns>
        private Boolean GeneraProgramacionMenor()
        {
            // This initial true is always overwritten by one of the two DAO calls below.
            Boolean result = true;

            
            EvDProgramacionNinoExamenDao daoEvDProgramacionNinoExamen = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // A null or empty sCveExamen selects CREATE_EJECUTA_PROGRAMACION_X_CURP. Any non-empty
            // key selects CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT instead, and both calls
            // receive the same input DTO.
            if (string.IsNullOrEmpty(evDProNinoExamen.sCveExamen))
            {
                result = daoEvDProgramacionNinoExamen.CREATE_EJECUTA_PROGRAMACION_X_CURP(evDProNinoExamen);
            }
            else
            {
                result = daoEvDProgramacionNinoExamen.CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT(evDProNinoExamen);
            }
           
            return result;
        }
    }
}
