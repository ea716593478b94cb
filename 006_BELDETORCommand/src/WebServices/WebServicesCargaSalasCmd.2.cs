/*
 * Loads rooms through SalaDao.SEARCH_SALA_MENOR and returns the list from GetResult. bIsEncrypted
 * stays false, so Execute opens no key and uses no transaction.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesCargaSalasCmd : AbstractCmd
    {

        private List<SalaExtendedDto> listSalaDto;

        public WebServicesCargaSalasCmd()
            : base()
        {
        }


        protected override String GetName()
        {
            return "WebServicesCargaSalasCmd";
        }

        protected override String GetArgumentString()
        {
            return "";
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
            SalaDao sala_dao = new SalaDao(sqlConnection, sqlTransaction);
            listSalaDto = sala_dao.SEARCH_SALA_MENOR();
            // An empty list returns false but adds no error, so callers judge the result by its
            // Count.
            if (listSalaDto.Count > 0)
                bSuccess = true;
            else
                bSuccess = false;

            return bSuccess;
        }//Fin Peform

        public List<SalaExtendedDto> GetResult()
        {
            return listSalaDto;
        }

    }//Fin del commando




}
