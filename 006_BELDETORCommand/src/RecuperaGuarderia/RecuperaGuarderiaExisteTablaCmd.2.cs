/*
 * Asks RCG_TablaEnviarDao.EXIST_TABLE whether the table described by the given dto exists and
 * keeps the answer for GetExiste. The command is non-transactional and runs without the encryption
 * key.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaExisteTablaCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoRCG_TablaEnviar;
        /// <summary>
        /// Stays false if Execute fails before the DAO answers, so a false answer should be read
        /// together with the error list.
        /// </summary>
        private bool existe = false;

        public RecuperaGuarderiaExisteTablaCmd(RCG_TablaEnviaDto dto)
            : base()
        {
            this.dtoRCG_TablaEnviar = dto;
        }

        protected override String GetName()
        {
            return "RecuperaGuarderiaExisteTablaCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoRCG_TablaEnviar.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean bSuccess = false;
            RCG_TablaEnviarDao rcg_tablaenviar_dao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            existe = rcg_tablaenviar_dao.EXIST_TABLE(dtoRCG_TablaEnviar);
            // bSuccess is left false; the answer is held in existe.
            return bSuccess;
        }

        public Boolean GetExiste()
        {
            return existe;
        }
    }
}
