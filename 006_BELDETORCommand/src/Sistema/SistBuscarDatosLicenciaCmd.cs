using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Sistema
{
    /// <summary>
    /// Loads license data. One field holds both the constructor input and the result.
    /// </summary>
    public class SistBuscarDatosLicenciaCmd : AbstractCmd
    {
        private LicenciaBiometricosDto resultLicenciaBiometricosDto;

        public SistBuscarDatosLicenciaCmd()
        {
            // With this constructor the field stays null until PerformOperation runs.
            // GetArgumentString calls ToString on it.
            resultLicenciaBiometricosDto = null;
        }

        public SistBuscarDatosLicenciaCmd(LicenciaBiometricosDto dto)
        {
            resultLicenciaBiometricosDto = dto;
        }

        //Obtenemos el nombre del comando para fines de logueo y trazabilidad
        protected override string GetName()
        {
            return "SistBuscarDatosLicencia";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return resultLicenciaBiometricosDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        //Validamos los datos de entrada
        protected override bool IsValidInput()
        {
            return true;
        }

        //Ejecutamos la operación en la base de datos
        protected override bool PerformOperation()
        {
            bool bres = false;

            LicenciaBiometricosDao licencia = new LicenciaBiometricosDao(sqlConnection, sqlTransaction);
            // Overwrites any DTO given to the constructor with the DAO result. The passed DTO is
            // never sent as a filter.
            resultLicenciaBiometricosDto = licencia.GET_DATOS_LICENCIA();
            // Reports true whenever the DAO call returns, even if it returned null.
            bres = true;

            return bres;
        }

        public LicenciaBiometricosDto GetResultDatosLicenciaBiometricos()
        {
            return resultLicenciaBiometricosDto;
        }
    }
}
