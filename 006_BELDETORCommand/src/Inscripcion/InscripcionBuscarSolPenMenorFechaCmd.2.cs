/*
 * Runs a single DAO search for solicitudes using the given SolicitudDto as the filter and keeps
 * the returned list for the caller. The command opens no transaction and accepts any input. The
 * list is read through GetResultSolicitudPendiente once PerformOperation has run.
 */
using System.Collections.Generic;
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;


namespace BELDETOR.Command.Inscripcion
{
   public class InscripcionBuscarSolPenMenorFechaCmd : AbstractCmd
    {
       private SolicitudDto solicitudDto;
       private List<SolicitudDto> listSolicitudDto;
       public InscripcionBuscarSolPenMenorFechaCmd(SolicitudDto dto)
        {
            this.solicitudDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarSolPenMenorFechaCmd";
        }

        protected override string GetArgumentString()
        {
            return this.solicitudDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Always returns true. The DAO result is stored exactly as returned, so the caller has to
        /// handle an empty list itself.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool correcto = true;


            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            listSolicitudDto = solicitudDao.SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA(solicitudDto);


            return correcto;
        }

        /// <summary>
        /// Returns null until PerformOperation has assigned the list, because the field has no
        /// initializer.
        /// </summary>
        public List<SolicitudDto> GetResultSolicitudPendiente()
        {
            return this.listSolicitudDto;
        }


    }
}
