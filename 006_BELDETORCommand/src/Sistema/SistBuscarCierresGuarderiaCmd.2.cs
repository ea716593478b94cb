/*
 * Loads the unit closure records from BitacoraCierreUnidadDao.SEARCH_CIERRES_UNIDAD with no filter
 * and keeps them for GetResultCierres. PerformOperation returns false whatever the DAO produced,
 * so callers judge the outcome by the list, which stays null until the command has run.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarCierresGuarderiaCmd : AbstractCmd
    {
        #region Attributes
        private List<BitacoraCierreUnidadDto> listBitacoraCierreUnidadDto;
        #endregion

        public SistBuscarCierresGuarderiaCmd() 
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistBuscarCierresGuarderiaCmd";
        }

        protected override string GetArgumentString()
        {
            // The command takes no arguments, so the logged argument is an empty string.
            return "";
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
            BitacoraCierreUnidadDao bitacoraCierreUnidadDao = new BitacoraCierreUnidadDao(sqlConnection, sqlTransaction);

            // bResult is not changed after this call, so the returned false carries no information
            // about the search.
            listBitacoraCierreUnidadDto = bitacoraCierreUnidadDao.SEARCH_CIERRES_UNIDAD();

            return bResult;
        }

        public List<BitacoraCierreUnidadDto> GetResultCierres()
        {
            return listBitacoraCierreUnidadDto;
        }
    }
}
