/*
 * Updates a send-table record by passing the given RCG_TablaEnviaDto to
 * RCG_TablaEnviarDao.UPDATE_RCGTABLAENVIARPROCESO, inside a transaction that Execute opens.
 * Execute commits on true and rolls back on false. The command runs without the encryption key.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dao.RecuperacionGuarderia;


namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaActualizaRCGTablaEnviarProcesoCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoTablaEnvia;

        public RecuperaGuarderiaActualizaRCGTablaEnviarProcesoCmd(RCG_TablaEnviaDto dto)
            : base()
        {
            this.dtoTablaEnvia = dto;
        }

        protected override String GetName()
        {
            return "RecuperaGuarderiaActualizaRCGTablaEnviarProcesoCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoTablaEnvia.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean bSuccess = false;
            RCG_TablaEnviarDao rcg_tablaenviar_dao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            // A false result rolls back but adds nothing to the error list.
            bSuccess = rcg_tablaenviar_dao.UPDATE_RCGTABLAENVIARPROCESO(dtoTablaEnvia);
            return bSuccess;
        }
    
    
    }
}
