/*
 * Asks the attendance DAO whether any attendance exists and keeps that answer as the command's
 * only result. The command takes no input, so its argument string is empty.
 */
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaEsGuarderiaNuevaCmd : AbstractCmd
    {
        private bool _esGuarderiaNueva;

        public PlacaEsGuarderiaNuevaCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaEsGuarderiaNuevaCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return string.Empty;
        }

        protected override bool PerformOperation()
        {
            var pca_asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            // GetResult returns this value unchanged. It stays false, the bool default, until
            // PerformOperation has run.
            _esGuarderiaNueva = pca_asistenciaDao.EXIST_ANY_ASISTENCIA();
            return true;
        }

        public bool GetResult()
        {
            return _esGuarderiaNueva;
        }
    }
}
