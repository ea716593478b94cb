/*
 * Updates the Windows-service installation record from the supplied dto within a transaction,
 * returning the DAO's own success flag. Unlike most commands here, it does not set bIsEncrypted.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;

namespace BELDETOR.Command.Inicio
{
    public class InicioUpdateVersionCmd : AbstractCmd
    {
        private InstalacionServicioWinDto instalacionServicioWinDto = new InstalacionServicioWinDto();
        
        public InicioUpdateVersionCmd(InstalacionServicioWinDto dto)
        {
            // Replaces the default-constructed dto from the field initializer.
            this.instalacionServicioWinDto = dto;
        }

        protected override String GetName()
        {
            return "InicioUpdateVersionCmd";
        }

        protected override String GetArgumentString()
        {
            return this.instalacionServicioWinDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;

            if (UpdateVersion())
            {
                result = true;
            }

            return result;
        }

        private Boolean UpdateVersion()
        {
            // Replaced by the DAO's result, so a false from UPDATE_INSTALACION_SER_WIN propagates
            // through PerformOperation.
            Boolean result = false;

            InstalacionServicioWinDao instalaServicioWinDao = new InstalacionServicioWinDao(sqlConnection, sqlTransaction);

            result = instalaServicioWinDao.UPDATE_INSTALACION_SER_WIN(instalacionServicioWinDto);

            return result;
        }
    }
}
