/*
 * Carries one EvDProgramacionNinoExamenDto through the AbstractCmd pipeline. The constructor marks
 * it encrypted, and it declares itself transactional. It reports its fixed name and the DTO's text
 * to the base class through GetName and GetArgumentString.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDActualizaEvalaucionAplicadaCmd : AbstractCmd
    {

        /// <summary>
        /// Set once by the constructor and read by GetArgumentString.
        /// </summary>
        private EvDProgramacionNinoExamenDto dtoEvDProNinoExamen;

        public EvDActualizaEvalaucionAplicadaCmd(EvDProgramacionNinoExamenDto dto)
        {
            dtoEvDProNinoExamen = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDActualizaEvalaucionAplicadaCmd");
        }
        protected override string GetArgumentString()
        {
            // Relies on the constructor having received a non-null DTO, since calling ToString on
            // null throws.
            return (dtoEvDProNinoExamen.ToString());
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }
    }
}
