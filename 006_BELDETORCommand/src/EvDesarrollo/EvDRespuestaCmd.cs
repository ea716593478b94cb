using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    /// <summary>
    /// Comando para Buscar y obtener la Respuesta
    /// </summary>
    public class EvDRespuestaCmd : AbstractCmd
    {
        private EvDRespuestaDto dtoEvDRespuesta;

        /// <summary>
        /// Set only by PerformOperation.
        /// </summary>
        private List<EvDRespuestaDto> listDtoEvDRespuesta;
        /// <summary>
        /// Comando para Buscar y obtener la Respuesta
        /// </summary>
        /// <param name="dto"></param>
        public EvDRespuestaCmd(EvDRespuestaDto dto)
        {
            // bIsEncrypted is not set here, so it keeps its base-class value, unlike the other
            // commands in this group.
            dtoEvDRespuesta = dto;
        }

        /// <summary>
        /// Metodo get para el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override String GetName()
        {
            return "EvDRespuestaCmd";
        }

        /// <summary>
        /// Metodo get para la cadena del objeto recibido como parametro
        /// </summary>
        /// <returns></returns>
        protected override String GetArgumentString()
        {
            return dtoEvDRespuesta.ToString();
        }

        /// <summary>
        /// Metodo que indica si este metodo no se requiere transaccional
        /// </summary>
        /// <returns></returns>
        protected override Boolean IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida la entrada
        /// </summary>
        /// <returns></returns>
        protected override Boolean IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Ejecuta el comando
        /// </summary>
        protected override Boolean PerformOperation()
        {
            Boolean result = false;
            EvDRespuestaDao EvDRespuestaDao = new EvDRespuestaDao(sqlConnection, sqlTransaction);
            listDtoEvDRespuesta = EvDRespuestaDao.SEARCH_EVD_RESPUESTA(dtoEvDRespuesta);
            // Any row means success. An empty search returns false but leaves the empty list in
            // GetResult.
            if (listDtoEvDRespuesta.Count > 0) result = true; else result = false;

            return result;
        }

        /// <summary>
        /// Metodo get para obtener la lista de la consulta
        /// </summary>
        /// <returns></returns>
        public List<EvDRespuestaDto> GetResult()
        {
            return listDtoEvDRespuesta;
        }

    }
}
