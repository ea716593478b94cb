/*
 * Reads whether a monthly send-log period is closed by passing the caller's BitacoraEnviosDto to
 * BitacoraEnviosDao.GET_ESTATUS_MES_ENVIO. The answer is stored in a field, and the caller reads
 * it through GetResultBloqueoInscipcion after the command has run.
 */
using System;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobBloqueoInscripcionCmd : AbstractCmd
    {
        BitacoraEnviosDto bitacoraEnviosDto;
        /// <summary>
        /// Stays false until PerformOperation runs, so reading it before execution reports no
        /// block.
        /// </summary>
        Boolean bBloqueoInscipcion = false;

        public CtrlPobBloqueoInscripcionCmd(BitacoraEnviosDto dto)
        {
            this.bitacoraEnviosDto = dto;
        }


        protected override String GetName()
        {
            return "CtrlPobBloqueoInscripcionCmd";
        }

        protected override String GetArgumentString()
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
            bool result = false;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);

            // The DAO's boolean is the only output of this command; the local result returned
            // below is not tied to it.
            bBloqueoInscipcion = bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto);

            return result;
        }

        public Boolean GetResultBloqueoInscipcion()
        {

            return bBloqueoInscipcion;

        }


    }
}
