/*
 * Holds an EvDProgramacionNinoExamenDto and tells its base class that it is transactional and that
 * any input is valid. Its PerformOperation calls no DAO and returns false on every run. The fixed
 * name string and the dto's ToString serve as the command's name and argument string.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;


namespace BELDETOR.Command.EvDesarrollo
{
   public class EvDActualizaEvalaucionAplicadaCmd : AbstractCmd
    {
        
        BELDETOR.Dto.EvDProgramacionNinoExamenDto dtoEvDProNinoExamen = null;
        

        public EvDActualizaEvalaucionAplicadaCmd(BELDETOR.Dto.EvDProgramacionNinoExamenDto dto)
        {
            this.dtoEvDProNinoExamen = dto;
            

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDActualizaEvalaucionAplicadaCmd";
        }
        protected override string GetArgumentString()
        {
            // Throws NullReferenceException if the constructor received null, because ToString is
            // called on the stored dto.
            return dtoEvDProNinoExamen.ToString();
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

            bool bResult = false;
            
            return bResult;


        }
    }
}
