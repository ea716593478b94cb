using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Sistema
{
    /// <summary>
    /// Updates license data from the supplied DTO. Unlike the insert commands, it is marked
    /// non-transactional.
    /// </summary>
    public class SistModificarDatosLicenciaCmd : AbstractCmd
    {
        private LicenciaBiometricosDto licenciaBiometricosDto;

        public SistModificarDatosLicenciaCmd(LicenciaBiometricosDto dto)
        {
            licenciaBiometricosDto = dto;
        }

        //Obtenemos el nombre del comando para fines de logueo y trazabilidad
        protected override string GetName()
        {
            return "SistModificarDatosLicenciaCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            // The constructor DTO must not be null.
            return licenciaBiometricosDto.ToString();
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
            // The command result is the DAO's update result directly.
            bres = licencia.UPDATE_LICENCIA( licenciaBiometricosDto);

            return bres;
        }
    }
}
