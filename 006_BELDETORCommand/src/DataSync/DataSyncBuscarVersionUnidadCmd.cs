/*
 * Encrypted, non-transactional command that looks up version rows for a unit. PerformOperation
 * passes the DTO given at construction to SEARCH_VERSION_UNIDAD and keeps the returned DataView,
 * which GetResultDataVersion exposes. That field stays null until the command runs.
 */
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto;
using System.Data;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncBuscarVersionUnidadCmd : AbstractCmd
    {
        private DataVersionUnidadDto dataVersionUnidadDto;
        private DataView resultDataVersionView;

        public DataSyncBuscarVersionUnidadCmd(DataVersionUnidadDto dto)
        {
            dataVersionUnidadDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "DataSyncBuscarVersionUnidadCmd";
        }

        protected override string GetArgumentString()
        {
            return dataVersionUnidadDto.ToString();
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

            DataVersionUnidadDao dataVersionUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);

            resultDataVersionView = dataVersionUnidadDao.SEARCH_VERSION_UNIDAD(dataVersionUnidadDto);


            // DataView.Count counts only the rows visible through the view's current filters, so
            // success means at least one visible row. Zero rows gives false, but the empty view is
            // still kept for the getter.
            if (resultDataVersionView.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }
            return resultado;
        }

        public DataView GetResultDataVersion()
        {
            return this.resultDataVersionView;
        }
    }
}
