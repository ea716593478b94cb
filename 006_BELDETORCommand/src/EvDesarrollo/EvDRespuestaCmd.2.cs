/*
 * Runs EvDRespuestaDao.SEARCH_EVD_RESPUESTA for an EvDRespuestaDto filter in a non-transactional
 * command and keeps the matching rows for GetResult. PerformOperation is true only when at least
 * one row comes back.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDRespuestaCmd : AbstractCmd
    {
        private EvDRespuestaDto dtoEvDRespuesta;
        private System.Collections.Generic.List<EvDRespuestaDto> listDtoEvDRespuesta;

        /// <summary>
        /// Unlike the other commands here, the constructor does not assign bIsEncrypted, so the
        /// field keeps whatever value AbstractCmd gives it.
        /// </summary>
        public EvDRespuestaCmd(EvDRespuestaDto dto)
        {
            this.dtoEvDRespuesta = dto;
        }

        protected override string GetName()
        {
            return "EvDRespuestaCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoEvDRespuesta.ToString();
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
            bool bPerformOp = false;
            EvDRespuestaDao oDao = new EvDRespuestaDao(sqlConnection, sqlTransaction);
            listDtoEvDRespuesta = oDao.SEARCH_EVD_RESPUESTA(dtoEvDRespuesta);

            // Zero rows give false, while the empty list stays available through GetResult. A null
            // list would throw NullReferenceException on Count.
            if (listDtoEvDRespuesta.Count > 0)
                bPerformOp = true;
            else
                bPerformOp = false;

            return bPerformOp;
        }

        /// <summary>
        /// Null before PerformOperation runs.
        /// </summary>
        public List<EvDRespuestaDto> GetResult()
        {
            return listDtoEvDRespuesta;
        }

    }
}
