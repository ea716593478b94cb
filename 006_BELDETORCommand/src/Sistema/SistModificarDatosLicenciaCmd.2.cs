/*
 * Updates the biometric license record through LicenciaBiometricosDao.UPDATE_LICENCIA with the DTO
 * passed to the constructor. The update runs as a non-transactional command, and the DAO's boolean
 * is returned directly as the result.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Sistema
{
    public class SistModificarDatosLicenciaCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private LicenciaBiometricosDto licenciaBiometricosDto;
        #endregion

        public SistModificarDatosLicenciaCmd(LicenciaBiometricosDto dto)
        {
            licenciaBiometricosDto = dto;
        }

        protected override string GetName()
        {
            return "SistModificarDatosLicenciaCmd";
        }

        protected override string GetArgumentString()
        {
            return licenciaBiometricosDto.ToString();
        }

        protected override bool IsTransactional()
        {
            // Declares no transaction, unlike the insert commands alongside it, even though this
            // command writes data.
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool Result = false;

            LicenciaBiometricosDao LicenciaBiometricosDao = new LicenciaBiometricosDao(sqlConnection, sqlTransaction);
            // A false from UPDATE_LICENCIA is returned as is; no retry or check follows.
            Result = LicenciaBiometricosDao.UPDATE_LICENCIA(licenciaBiometricosDto);

            return Result;
        }
    }
}
