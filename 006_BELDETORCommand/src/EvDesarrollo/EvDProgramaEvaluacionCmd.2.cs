/*
 * Creates an evaluation programming record from an EvDProgramacionNinoExamenDto inside a
 * transactional command. PerformOperation delegates to GeneraProgramacionMenor, which picks one of
 * two DAO creation calls depending on whether sCveExamen is set. The chosen call's boolean becomes
 * the command's result.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDProgramaEvaluacionCmd : AbstractCmd
    {
        /// <summary>
        /// The initializer is always overwritten by the constructor argument.
        /// </summary>
        private EvDProgramacionNinoExamenDto evDProNinoExamen = new EvDProgramacionNinoExamenDto();
        public EvDProgramaEvaluacionCmd(EvDProgramacionNinoExamenDto dto)
        {
            this.evDProNinoExamen = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDProgramaEvaluacionCmd";
        }

        protected override string GetArgumentString()
        {
            return evDProNinoExamen.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bPerformOp = false;
            
            if (GeneraProgramacionMenor())
            {
                bPerformOp = true;
            }
            
            return bPerformOp;
        }

        /// <summary>
        /// A null or empty sCveExamen selects CREATE_EJECUTA_PROGRAMACION_X_CURP; any other value
        /// selects CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT. The initial true is always replaced
        /// by one of these two results.
        /// </summary>
        private bool GeneraProgramacionMenor()
        {
            bool bPerformOp = true;
            EvDProgramacionNinoExamenDao oDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);

            if (string.IsNullOrEmpty(evDProNinoExamen.sCveExamen))
            {
                bPerformOp = oDao.CREATE_EJECUTA_PROGRAMACION_X_CURP(evDProNinoExamen);
            }
            else 
            {
                bPerformOp = oDao.CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT(evDProNinoExamen);
            }

            return bPerformOp;
        }

    }
}
