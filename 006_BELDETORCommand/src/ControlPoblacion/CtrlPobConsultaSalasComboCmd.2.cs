using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Clase CtrlPobConsultaSalasComboCmd.
    /// </summary>
    public class CtrlPobConsultaSalasComboCmd : AbstractCmd
    {
        NumeroSalaExtendedDto dtoNumeroSala = new NumeroSalaExtendedDto();

        List<NumeroSalaDto> listNumeroSala = new List<NumeroSalaDto>();
        
        /// <summary>
        /// Método Constructor de CtrlPobConsultaSalasComboCmd.
        /// </summary>
        /// <param name="dtoNumeroSalaExtendedDto">Parámetros de CtrlPobConsultaSalasComboCmd.</param>
        public CtrlPobConsultaSalasComboCmd(NumeroSalaExtendedDto dtoNumeroSalaExtendedDto)
        {
            this.dtoNumeroSala = dtoNumeroSalaExtendedDto;
        }

        /// <summary>
        /// Obtiene Nombre de CtrlPobConsultaSalasComboCmd.
        /// </summary>
        /// <returns>Retorna el nombre de CtrlPobConsultaSalasComboCmd.</returns>
        protected override string GetName()
        {
            return "CtrlPobConsultaSalasComboCmd";
        }

        /// <summary>
        /// Obtiene argumentos de CtrlPobConsultaSalasComboCmd.
        /// </summary>
        /// <returns>Retorna los argumentos de CtrlPobConsultaSalasComboCmd.</returns>
        protected override string GetArgumentString()
        {
            return this.dtoNumeroSala.ToString();
        }

        /// <summary>
        /// Obtiene si es transaccional CtrlPobConsultaSalasComboCmd.
        /// </summary>
        /// <returns>Regresa verdadero para indicar que es transaccional.</returns>
        protected override bool IsTransactional()
        {
            // Transactional because this command writes the minimum age twice around a read.
            return true;
        }

        /// <summary>
        /// Valida las entradas de CtrlPobConsultaSalasComboCmd.
        /// </summary>
        /// <returns>Retorna falso, si se produce un error.</returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación de CtrlPobConsultaSalasComboCmd.
        /// </summary>
        /// <returns>Retorna si fue exitosa o no.</returns>
        protected override bool PerformOperation()
        {
            bool results = true;
            NumeroSalaDao salaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);

            try
            {
                // The minimum age is set to 2 only for this query, and it is written through
                // UPDATE_NUMERO_SALA_EDAD_MINIMA before the combo data is read.
                this.dtoNumeroSala.iEdadMinima = 2;
                ActualizaNumeroSala(this.dtoNumeroSala);
                this.listNumeroSala = salaDao.SEARCH_DATOS_CBO_PREESCOLAR(dtoNumeroSala);
                results = true;
            }
            catch (Exception ex)
            {
                // An exception is turned into a validation error, but results stays true, so the
                // caller still receives success.
                AddValidationError("Error: " + ex.ToString());
            }
            // Runs after the try/catch, so minimum age 43 is written back even when the query
            // failed; removing this would leave the stored value at 2. The update's return value
            // is ignored.
            this.dtoNumeroSala.iEdadMinima = 43;
            ActualizaNumeroSala(this.dtoNumeroSala);
            return results;
        }

        private bool ActualizaNumeroSala(NumeroSalaExtendedDto dto)
        {
            bool results = false;
            NumeroSalaDao numeroSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
            results = numeroSalaDao.UPDATE_NUMERO_SALA_EDAD_MINIMA(dto);
            return results;
        }


        /// <summary>
        /// Obtiene el resultado de la CtrlPobConsultaSalasComboCmd.
        /// </summary>
        /// <returns>Regresa los resultados sobre las salas.</returns>
        public List<NumeroSalaDto> GetResultSalas()
        {
            return this.listNumeroSala;
        }
    }
}
