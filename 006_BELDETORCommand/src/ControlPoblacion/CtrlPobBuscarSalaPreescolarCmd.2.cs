using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Clase CtrlPobBuscarSalaPreescolarCmd.
    /// </summary>
    public class CtrlPobBuscarSalaPreescolarCmd : AbstractCmd
    {
        private SalaExtendedDto salaExtendedDto = null;

        private List<SalaExtendedDto> listSalaExtendedDto = null;

        /// <summary>
        /// Método Constructor de CtrlPobBuscarSalaPreescolarCmd.
        /// </summary>
        /// <param name="dto">Parámetros de CtrlPobBuscarSalaPreescolarCmd.</param>
        public CtrlPobBuscarSalaPreescolarCmd(SalaExtendedDto dto)
        {
            this.salaExtendedDto = dto;
        }
        /// <summary>
        /// Obtiene Nombre de CtrlPobBuscarSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna el nombre de CtrlPobBuscarSalaPreescolarCmd.</returns>
        protected override string GetName()
        {
            return "CtrlPobBuscarSalaPreescolarCmd";
        }

        /// <summary>
        /// Obtiene argumentos de CtrlPobBuscarSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna los argumentos de CtrlPobBuscarSalaPreescolarCmd.</returns>
        protected override string GetArgumentString()
        {
            return this.salaExtendedDto.ToString();
        }

        /// <summary>
        /// Obtiene si es transaccional CtrlPobBuscarSalaPreescolarCmd.
        /// </summary>
        /// <returns>Regresa falso para indicar que no es transaccional.</returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida las entradas de CtrlPobBuscarSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna falso, si se produce un error.</returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación de CtrlPobBuscarSalaPreescolarCmd.
        /// </summary>
        /// <returns>Retorna si fue exitosa o no.</returns>
        protected override bool PerformOperation()
        {
            bool results = false;
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            // The DAO result is dereferenced without a null check, so SEARCH_SALA_PREESCOLAR must
            // return a list, even when empty, for Count to be read.
            this.listSalaExtendedDto = salaDao.SEARCH_SALA_PREESCOLAR(salaExtendedDto);

            // Success means at least one preschool room was found; an empty list makes the
            // operation report failure while still leaving the empty list available to
            // GetResultSalaPreescolar.
            if (this.listSalaExtendedDto.Count > 0)
                results = true;
            else
                results = false;

            return results;
        }

        /// <summary>
        /// Obtiene el resultado de la CtrlPobBuscarSalaPreescolarCmd.
        /// </summary>
        /// <returns>Regresa los resultados sobre las sales de preescolar.</returns>
        public List<SalaExtendedDto> GetResultSalaPreescolar()
        {
            // Null until PerformOperation has run, since the field starts as null and only
            // PerformOperation assigns it.
            return this.listSalaExtendedDto;
        }
    }
}
