/*
 * Encrypted, non-transactional command that loads directora data for sync through
 * DatosDirectoraDao.GET_DATOS_DIRECTORASYNC and keeps it for GetResult. It takes no input, so
 * GetArgumentString returns null.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.BDSIAGSync;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncRecuperaDatosDirectoraCmd : AbstractCmd
    {
        CrearCuentaDtoSync resultUnidadDto;
        public DataSyncRecuperaDatosDirectoraCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ReinicioEnviosInformacionCmd";
        }

        protected override string GetArgumentString()
        {
            return null;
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

            DatosDirectoraDao daoEncBajaProgramacion =
                new DatosDirectoraDao(sqlConnection, sqlTransaction);

            resultUnidadDto = daoEncBajaProgramacion.GET_DATOS_DIRECTORASYNC();
            // Success is reported whatever the DAO returns. Callers learn whether data came back
            // only by inspecting GetResult.
            return true;
        }
        public CrearCuentaDtoSync GetResult()
        {
            return resultUnidadDto;
        }
    }
}
