/*
 * Encrypted, non-transactional command that resets the delivery state through
 * ReinicioEnviosInformacionDao.UPDATE_REINICIO_ENVIOS. PerformOperation always reports success.
 * The DAO's own boolean is stored in actualizaEnvioServicio, and that is what GetResult returns;
 * it is false until the command has run.
 */
using BELDETOR.Dao.DataSync;
using BELDETOR.Dao.WebServices;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.DataSync
{
    public class ReinicioEnviosInformacionCmd : AbstractCmd
    {
        bool actualizaEnvioServicio = false;

        public ReinicioEnviosInformacionCmd()
        {
            this.bIsEncrypted = true;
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
            ReinicioEnviosInformacionDao daoReinicioEnviosInformacion = new ReinicioEnviosInformacionDao(sqlConnection, sqlTransaction);


            actualizaEnvioServicio = daoReinicioEnviosInformacion.UPDATE_REINICIO_ENVIOS();
      

            // Because this returns true regardless, a false from the DAO shows up only through
            // GetResult, not through the command's outcome.
            return true;
        }
        public bool GetResult()
        {
            return this.actualizaEnvioServicio;
        }


    }
}
