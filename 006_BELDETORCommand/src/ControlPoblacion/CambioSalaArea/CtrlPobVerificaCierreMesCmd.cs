using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.ControlPoblacion.CambioSalaArea
{
    /// <summary>
    /// Reports whether the month containing the given date has already been closed in the send log.
    /// </summary>
    public class CtrlPobVerificaCierreMesCmd : AbstractCmd
    {
        private DateTime _fechaInfo;
        private bool _mesCerrado;

        /// <summary>
        /// Inicializador de la clase.
        /// </summary>
        /// <param name="fechaInfo"></param>
        public CtrlPobVerificaCierreMesCmd(DateTime fechaInfo)
        {
            this._fechaInfo = fechaInfo;
            this.bIsEncrypted = true;
        }
        /// <summary>
        /// Obtiene el nombre del método.
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobVerificaCierreMesCmd";
        }
        /// <summary>
        /// Obtiene los datos de entrada como una cadena de caracteres.
        /// </summary>
        protected override string GetArgumentString()
        {
            return this._fechaInfo.ToString();
        }
        /// <summary>
        /// Propiedad que establece si el método es transaccional.
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }
        /// <summary>
        /// Verificar si existen datos válidos de capturar.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }
        /// <summary>
        /// Ejecutar la acción.
        /// </summary>
        protected override bool PerformOperation()
        {
            BitacoraEnviosDao bitacoraEnvioDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto bitacoraEnvioDto = new BitacoraEnviosDto();
            // Builds a yyyyMM key by zero-padding the month. For example, March 2024 becomes
            // "202403" and November becomes "202411".
            bitacoraEnvioDto.sMesInfo = this._fechaInfo.Year.ToString();
            if (this._fechaInfo.Month.ToString().Length < 2) 
            { 
                bitacoraEnvioDto.sMesInfo += "0" + this._fechaInfo.Month.ToString(); 
            }
            else 
            { 
                bitacoraEnvioDto.sMesInfo += this._fechaInfo.Month.ToString(); 
            }

            // True means the month is closed. The day and time of _fechaInfo play no part.
            this._mesCerrado = bitacoraEnvioDao.GET_ESTATUS_MES_ENVIO(bitacoraEnvioDto);
            return true;
        }

        public Boolean GetResult()
        {
            return this._mesCerrado;
        }
    }
}
