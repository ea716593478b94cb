/*
 * Loads all messages through MensajeDao.SEARCH_MENSAJE on its own non-transactional connection and
 * exposes the list through GetResult after Execute. Success means only that the list is non-empty;
 * an empty result adds no error.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command
{
    public class LeerMensajeCmd : AbstractCmd
    {
        List<MensajeDto> listMensajeDto = null;
        MensajeDto dtoMensaje = null;

        public LeerMensajeCmd()
            : base()
        {
        }

        protected override String GetName()
        {
            return "LeerMensajeCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoMensaje.ToString();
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
            MensajeDao mensaje_dao = new MensajeDao(this.sqlConnection, sqlTransaction);
            listMensajeDto = mensaje_dao.SEARCH_MENSAJE() ;
            // A null list from the DAO would throw here, and Execute would record it as an
            // AbstractException.
            if (listMensajeDto.Count > 0)
                bSuccess = true;
            else
                bSuccess = false;
            return bSuccess;
        }//Fin Peform

        public List<MensajeDto> GetResult()
        {
            return listMensajeDto;
        }

    }//Fin del commando
}
