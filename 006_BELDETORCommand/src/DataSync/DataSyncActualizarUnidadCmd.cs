/*
 * Command that updates a unit record through UnidadDao.UPDATE_UNIDAD, using the inherited
 * connection and transaction, and it is marked encrypted and transactional. The DTO passed in is
 * changed in place before the update, so the caller's object holds the adjusted value afterwards.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncActualizarUnidadCmd : AbstractCmd
    {
        private UnidadDto dtoUnidad;

        public DataSyncActualizarUnidadCmd(UnidadDto dto)
        {
            dtoUnidad = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "DataSyncActualizarUnidadCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoUnidad.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool resultado = false;

            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);

            // An empty unit type key becomes null, so UPDATE_UNIDAD gets null rather than an empty
            // string. A key of only whitespace is left as it is.
            if (dtoUnidad.sCveTipoUnidad == "")
            {
                dtoUnidad.sCveTipoUnidad = null;
            }
            resultado = unidadDao.UPDATE_UNIDAD(dtoUnidad);
            
            return resultado;
        }
    }
}
