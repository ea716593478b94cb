/*
 * Encrypted, non-transactional command that fetches a unit's variable information through
 * UnidadDao.GET_VARIABLES_INFO. The DAO's return value replaces the DTO passed in. GetResultUnidad
 * therefore returns the original input before a run, the fetched record after a successful run,
 * and null when nothing came back.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncBuscarDatosUnidadCmd : AbstractCmd
    {
        private UnidadDto dtoUnidad;
        
        public DataSyncBuscarDatosUnidadCmd(UnidadDto dto)
        {
            dtoUnidad = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "DataSyncBuscarDatosUnidadCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoUnidad.ToString();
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

            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            // Because the input field is overwritten, the lookup values are no longer held once
            // the DAO returns null.
            dtoUnidad = unidadDao.GET_VARIABLES_INFO(dtoUnidad);

            if (dtoUnidad != null)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }
            return resultado;
        }

   

        public UnidadDto GetResultUnidad()
        {
            return dtoUnidad;
        }
    }
}
