/*
 * Query command that reads the server data version through
 * DataVersionServerDao.GET_VERSION_SERVER. The DTO given to the constructor is used only by
 * GetArgumentString. PerformOperation replaces it with the DAO's result, so GetResultVersion
 * yields the server record, or null when none came back, and in that case the command reports
 * false.
 */
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncBuscarVersionServerCmd : AbstractCmd
    {
        private DataVersionServerDto dataVersionServerDto;

        public DataSyncBuscarVersionServerCmd(DataVersionServerDto dto)
        {
            dataVersionServerDto = dto;
        }

        protected override string GetName()
        {
            return "DataSyncBuscarVersionServerCmd";
        }

        protected override string GetArgumentString()
        {
            return dataVersionServerDto.ToString();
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

            DataVersionServerDao dataVersionServerDao = new DataVersionServerDao(sqlConnection, sqlTransaction);

            // No filter is passed, so the query does not depend on the DTO given at construction.
            dataVersionServerDto = dataVersionServerDao.GET_VERSION_SERVER();

            if (dataVersionServerDto != null)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        public DataVersionServerDto GetResultVersion()
        {
            return this.dataVersionServerDto;
        }
    }
}
