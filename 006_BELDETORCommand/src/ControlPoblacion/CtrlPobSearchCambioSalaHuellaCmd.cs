using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Read-only lookup that returns the SEARCH_VERIFICA_CAMBIO_SALA_HUELLA rows for the given dto.
    /// </summary>
    public class CtrlPobSearchCambioSalaHuellaCmd : AbstractCmd
    {
        SalaNinoDto salaNinoDto;

        List<SalaNinoExtendedDto> listResultSalaNinoExtendedDto = new List<SalaNinoExtendedDto>();

        public CtrlPobSearchCambioSalaHuellaCmd(SalaNinoDto dto)
            : base()
        {
            salaNinoDto = dto;

            bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre de la tarea
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobSearchCambioSalaHuellaCmd";
        }

        /// <summary>
        /// Obtiene la cadena de argumentos en forma de texto
        /// </summary>
        /// <returns>String que contiene los argumentos de la tarea</returns>
        protected override string GetArgumentString()
        {
            return salaNinoDto.ToString();
        }

        /// <summary>
        /// Indica si la operación necesita encapsularse dentro de una transacción
        /// True= Tarea Transaccional. Se necesita manejar transacciones
        /// False= Tarea No Transaccional. No se necesita manejar transacciones
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida la integridad de los parámetros de entrada 
        /// de la operación
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación
        /// </summary>
        protected override bool PerformOperation()
        {
            // Returns true even when no rows are found, so callers check GetResult().Count.
            bool bRespuesta = true;


            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            // Replaces the initial empty list, so GetResult called before the command runs returns
            // an empty list, not null.
            listResultSalaNinoExtendedDto = salaNinoDao.SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(salaNinoDto);


            return bRespuesta;
        }

        /// <summary>
        /// Retorna el resultado de la operación
        /// </summary>
        public List<SalaNinoExtendedDto> GetResult()
        {
            return listResultSalaNinoExtendedDto;
        }
    }
}
