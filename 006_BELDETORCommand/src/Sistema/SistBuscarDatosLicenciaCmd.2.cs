/*
 * Reads the biometric license data through LicenciaBiometricosDao.GET_DATOS_LICENCIA and exposes
 * it through GetResultDatosLicenciaBiometricos. One field serves as both input and output. A DTO
 * passed to the constructor is used only for the argument string, and PerformOperation replaces it
 * with the DAO result.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarDatosLicenciaCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private LicenciaBiometricosDto resultLicenciaBiometricosDto;
        #endregion

        public SistBuscarDatosLicenciaCmd()
        {
            resultLicenciaBiometricosDto = null;
        }
      
        public SistBuscarDatosLicenciaCmd(LicenciaBiometricosDto dto)
        {
            resultLicenciaBiometricosDto = dto;
        }

        protected override string GetName()
        {
            // The reported name lacks the Cmd suffix that the class name carries.
            return "SistBuscarDatosLicencia";
        }

        protected override string GetArgumentString()
        {
            // Uses whatever DTO the field holds at the time, so after the command runs it
            // describes the loaded license rather than the caller's input.
            return resultLicenciaBiometricosDto.ToString();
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
            bool Result = false;

            LicenciaBiometricosDao LicenciaBiometricosDao = new LicenciaBiometricosDao(sqlConnection, sqlTransaction);
            resultLicenciaBiometricosDto = LicenciaBiometricosDao.GET_DATOS_LICENCIA();
            // Success is reported unconditionally once the DAO returns; a null from
            // GET_DATOS_LICENCIA still yields true.
            Result = true;

            return Result;
        }

        public LicenciaBiometricosDto GetResultDatosLicenciaBiometricos()
        {
            return resultLicenciaBiometricosDto;
        }


    }
}
