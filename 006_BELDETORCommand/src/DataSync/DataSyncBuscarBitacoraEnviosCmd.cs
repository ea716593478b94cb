/*
 * Query command that loads log entries matching the DTO it was built with. PerformOperation stores
 * the list from SEARCH_ALL_ENVIO_BY_ESTATUS and succeeds only when that list has at least one
 * entry. GetResultEnviosByEstatus hands the list back, and it stays null until the command has
 * run, because the field starts with no value.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncBuscarBitacoraEnviosCmd : AbstractCmd
    {
        private BitacoraEnviosDto bitacoraEnviosDto;
        private List<BitacoraEnviosDto> listBitacoraEnvios;
        
        public DataSyncBuscarBitacoraEnviosCmd(BitacoraEnviosDto dto)
        {
            bitacoraEnviosDto = dto;
        }

        protected override string GetName()
        {
            return "DataSyncBuscarBitacoraEnviosCmd";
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
            bool resultado = false;

            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);

            listBitacoraEnvios = bitacoraEnviosDao.SEARCH_ALL_ENVIO_BY_ESTATUS(bitacoraEnviosDto);

            // An empty result makes the command report false even though the query ran. The empty
            // list is still kept for GetResultEnviosByEstatus.
            if (listBitacoraEnvios.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }
            return resultado;
        }

        public List<BitacoraEnviosDto> GetResultEnviosByEstatus()
        {
            return this.listBitacoraEnvios;
        }
    }
}
