using System;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Clase CtrlPobDiasFaltantesParaCumplir4AniosCmd.
    /// </summary>
    public class CtrlPobDiasFaltantesParaCumplir4AniosCmd : AbstractCmd
    {
        DateTime _fechaDeNacimiento;

        int diasFaltantes = 0;

        /// <summary>
        /// Método Constructor de CtrlPobDiasFaltantesParaCumplir4AniosCmd.
        /// </summary>
        /// <param name="fechaDeNacimiento">Fecha de nacimiento del menor.</param>
        public CtrlPobDiasFaltantesParaCumplir4AniosCmd(DateTime fechaDeNacimiento)
        {
            // The argument string for this command is the birth date in the current culture's
            // format.
            this.bIsEncrypted = true;
            _fechaDeNacimiento = fechaDeNacimiento;
        }

        /// <summary>
        /// Obtiene Nombre de CtrlPobDiasFaltantesParaCumplir4AniosCmd.
        /// </summary>
        /// <returns>Retorna el nombre de CtrlPobDiasFaltantesParaCumplir4AniosCmd.</returns>
        protected override string GetName()
        {
            return "CtrlPobDiasFaltantesParaCumplir4AniosCmd";
        }

        /// <summary>
        /// Obtiene argumentos de CtrlPobDiasFaltantesParaCumplir4AniosCmd.
        /// </summary>
        /// <returns>Retorna los argumentos de CtrlPobDiasFaltantesParaCumplir4AniosCmd.</returns>
        protected override string GetArgumentString()
        {
            return _fechaDeNacimiento.ToString();
        }

        /// <summary>
        /// Obtiene si es transaccional CtrlPobDiasFaltantesParaCumplir4AniosCmd.
        /// </summary>
        /// <returns>Regresa falso para indicar que no es transaccional.</returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida las entradas de CtrlPobDiasFaltantesParaCumplir4AniosCmd.
        /// </summary>
        /// <returns>Retorna falso, si se produce un error.</returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación de CtrlPobDiasFaltantesParaCumplir4AniosCmd.
        /// </summary>
        /// <returns>Retorna si fue exitosa o no.</returns>
        protected override bool PerformOperation()
        {
            bool results = false;
            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            // The day count comes entirely from the DAO; the command does not check or change it.
            diasFaltantes = asistenciaDao.GET_DIAS_FALTANTES_PARA_CUMPLIR_4_ANIOS(_fechaDeNacimiento);
            results = true;
            // results is set once the count was obtained.
            return results;
        }

        /// <summary>
        /// Obtiene el resultado de la CtrlPobDiasFaltantesParaCumplir4AniosCmd.
        /// </summary>
        /// <returns>Regresa el resultado sobre CtrlPobDiasFaltantesParaCumplir4AniosCmd.</returns>
        public int GetResult()
        {
            // Returns 0 if PerformOperation has not run, which cannot be told apart from a
            // computed value of 0.
            return diasFaltantes;
        }
    }
}
