/*
 * Asks BitacoraEnviosDao.GET_ESTATUS_MES_ENVIO for the status of the month in the caller's
 * BitacoraEnviosDto and keeps the boolean answer. PerformOperation stores it in bBloqueoInscipcion
 * and GetResultBloqueoInscipcion returns it, so the getter reads false until PerformOperation has
 * run.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobBloqueoInscripcionCmd : AbstractCmd
    {
        private BitacoraEnviosDto bitacoraEnviosDto;
        private bool bBloqueoInscipcion = false;

        public CtrlPobBloqueoInscripcionCmd(BitacoraEnviosDto dto)
        {
            this.bitacoraEnviosDto = dto;
        }

        protected override string GetName()
        {
            return "CtrlPobBloqueoInscripcionCmd";
        }

        protected override string GetArgumentString()
        {
            return bitacoraEnviosDto.ToString();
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
            bool bResult = false;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            // The DAO is built on the command's own connection and transaction fields, and its
            // answer goes into the field.
            bBloqueoInscipcion = bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto);
            return bResult;
        }

        /// <summary>
        /// Returns whatever PerformOperation stored.
        /// </summary>
        public bool GetResultBloqueoInscipcion()
        {
            return this.bBloqueoInscipcion;
        }
    }
}
