/*
 * Closes out open requests in one transaction. It reads the month's last attendance date and picks
 * a target status and baja type code from the cancellation type. It then runs three passes in a
 * fixed order, over pending, in-process and enrolled requests. The first two passes move each
 * request and its child to the chosen status. The third inserts a baja for each enrolled child and
 * marks the request and the child BajaPorDevolucion. All three passes share a filter DTO that only
 * the first pass creates.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Command;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Interfases
{
    /// <summary>
    /// Clase que Cancela Solicitudes por sus estatus
    /// </summary>
    public class IntCancelaSolicitudesPendienteTramiteInscritoCmd : AbstractCmd
    {
        /// <summary>
        /// Propiedades
        /// </summary>
        SolicitudExtendedDto solicitudExtendedDto;
        List<SolicitudExtendedDto> listSolicitudExtendedDto;
        AsistenciaDto asistenciaDto;

        SolicitudDto solicitudDto;
        NinoDto ninoDto;
        AseguradoDto aseguradoDto;
        BajaDto bajaDto;
        /// <summary>
        /// Only 2 and 3 are recognised. Any other value leaves iEstatus at 0 and sTipoBaja empty,
        /// and the updates and bajas are written with those values.
        /// </summary>
        short iTipoCancelacion = 0;
        String sTipoBaja = "";
        short iEstatus = 0;
        String OIDBitacora = "";
        /// <summary>
        /// PerformOperation replaces this with the month's last attendance date, which becomes the
        /// baja date for every enrolled child in the run.
        /// </summary>
        DateTime dultimoDiaServicio = System.DateTime.Now;

        /// <summary>
        /// Collects the requests cancelled by the first two passes; the enrolled requests handled
        /// by BajaMenoresInscritos are not added.
        /// </summary>
        List<SolicitudDto> returnListSolicitudDto = new List<SolicitudDto>();

        /// <summary>
        /// Método constructor
        /// </summary>
        /// <param name="iTipoCancelacion"></param>
        /// <param name="asistencia"></param>
        public IntCancelaSolicitudesPendienteTramiteInscritoCmd(short iTipoCancelacion, AsistenciaDto asistencia)
        {
            this.iTipoCancelacion = iTipoCancelacion;
            asistenciaDto = asistencia;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre de la clase
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "IntCancelaSolicitudesPendienteTramiteInscritoCmd";

        }

        /// <summary>
        ///  parámetros enviados  en el comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            return "";
        }

        /// <summary>
        /// Indica si el comando es transaccional
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Indica si la entrada al comando es válida
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Indica si la operación fue realizada
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool banderaReturn = false;
            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);

            // Needs a result and a date in it. A null result throws NullReferenceException, and a
            // null dFecha makes .Value throw InvalidOperationException, so no request is touched.
            dultimoDiaServicio = asistenciaDao.GET_ULTIMA_ASISTENCIA_MES(asistenciaDto).dFecha.Value;
            // Type 2 maps to CancelacionInvalida with baja type "02", and type 3 maps to Baja with
            // baja type "01".
            if (this.iTipoCancelacion == 2)
            {
                this.iEstatus = (short)EstatusSolicitudDto.CancelacionInvalida;
                this.sTipoBaja = "02";
            }
            if (this.iTipoCancelacion == 3)
            {
                this.iEstatus = (short)EstatusSolicitudDto.Baja;
                this.sTipoBaja = "01";
            }

            // Order matters: CancelaSolicitudesPendientes creates the shared solicitudExtendedDto,
            // which the next two methods only re-target. The boolean results of the passes are not
            // checked, so true is returned once they finish without throwing.
            CancelaSolicitudesPendientes();
            CancelaSolicitudesEnTramite();
            BajaMenoresInscritos();
            banderaReturn = true;
            return banderaReturn;
        }

        /// <summary>
        /// Finds PendienteTramite requests. For each one it updates the request, keyed by year and
        /// folio, and the child, keyed by CURP. Returns the last child update's result, or false
        /// when nothing was found.
        /// </summary>
        private Boolean CancelaSolicitudesPendientes()
        {
            Boolean banderaReturn = false;

            listSolicitudExtendedDto = new List<SolicitudExtendedDto>();
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            solicitudExtendedDto = new SolicitudExtendedDto();
            // Creates the filter reused by the later passes; only its status field is set here.
            solicitudExtendedDto.iCveEstatus = (short)EstatusSolicitudDto.PendienteTramite;

            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_POR_ESTATUS(solicitudExtendedDto);
            foreach (SolicitudExtendedDto solicitudExtentedDto in listSolicitudExtendedDto)
            {
                //Actualiza Solicitud
                solicitudDto = new SolicitudDto();
                solicitudDto.StartNullDto();
                solicitudDto.siAnio = solicitudExtentedDto.siAnio;
                solicitudDto.dcFolio = solicitudExtentedDto.dcFolio;
                solicitudDto.sObservaciones = "";
                solicitudDto.iCveEstatus = this.iEstatus;
                solicitudDto.dFechaCancelacion = DateTime.Now;
                solicitudDto.iIdMotivoCancelacion = 5;
                solicitudDto.iIdMedioCancelacion = (short)MedioCancelacionDto.SistemaAutomatico;
                // Records the status the request had when cancelled: PendienteTramite here,
                // EnTramite in the next pass.
                solicitudDto.iCveEstatusAlCancelar = (short)EstatusSolicitudDto.PendienteTramite;
                // Each update overwrites banderaReturn, so only the last one in the loop reaches
                // the return value.
                banderaReturn = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
                returnListSolicitudDto.Add(solicitudDto);
                //Actualiza Nino
                ninoDto = new NinoDto();
                ninoDto.StartNullDto();
                ninoDto.sCURPNino = solicitudExtentedDto.sCURPNino;
                // The child gets the same status as the request; for a cancellation type other
                // than 2 or 3 this is 0.
                ninoDto.siCveEstatus = this.iEstatus;
                banderaReturn = ninoDao.UPDATE_NINO(ninoDto);
            }

            return banderaReturn;
        }

        /// <summary>
        /// Same steps as CancelaSolicitudesPendientes, for EnTramite requests, recording EnTramite
        /// as the status at cancellation.
        /// </summary>
        private Boolean CancelaSolicitudesEnTramite()
        {
            Boolean banderaReturn = false;

            listSolicitudExtendedDto = new List<SolicitudExtendedDto>();
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            // Reuses the filter built by CancelaSolicitudesPendientes; had that pass not run
            // first, this line would throw NullReferenceException.
            solicitudExtendedDto.iCveEstatus = (short)EstatusSolicitudDto.EnTramite;
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_POR_ESTATUS(solicitudExtendedDto);
            foreach (SolicitudExtendedDto solicitudExtentedDto in listSolicitudExtendedDto)
            {
                //Actualiza Solicitud
                solicitudDto = new SolicitudDto();
                solicitudDto.StartNullDto();
                solicitudDto.siAnio =solicitudExtentedDto.siAnio;
                solicitudDto.dcFolio = solicitudExtentedDto.dcFolio;
                solicitudDto.sObservaciones = "";
                solicitudDto.iCveEstatus = this.iEstatus;
                solicitudDto.dFechaCancelacion = DateTime.Now;
                solicitudDto.iIdMotivoCancelacion = 5;
                solicitudDto.iIdMedioCancelacion = (short)MedioCancelacionDto.SistemaAutomatico;
                solicitudDto.iCveEstatusAlCancelar = (short)EstatusSolicitudDto.EnTramite;
                banderaReturn = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
                returnListSolicitudDto.Add(solicitudDto);
                //Actualiza Nino
                ninoDto = new NinoDto();
                ninoDto.StartNullDto();
                ninoDto.sCURPNino = solicitudExtentedDto.sCURPNino;
                ninoDto.siCveEstatus = this.iEstatus;
                banderaReturn = ninoDao.UPDATE_NINO(ninoDto);
            }

            return banderaReturn;
        }

        /// <summary>
        /// For each enrolled request, inserts a baja for the child, then marks the request and the
        /// child BajaPorDevolucion whatever the cancellation type; the type only sets the baja type
        /// code.
        /// </summary>
        private Boolean BajaMenoresInscritos() 
        {
            Boolean banderaReturn = false;

            listSolicitudExtendedDto = new List<SolicitudExtendedDto>();
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            BajasDao bajaDao = new BajasDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            solicitudExtendedDto.iCveEstatus = (short)EstatusSolicitudDto.Inscrito;
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_POR_ESTATUS(solicitudExtendedDto);
            Int64 ibConsecutivo = 0; 
            foreach (SolicitudExtendedDto solicitudExtentedDto in listSolicitudExtendedDto)
            {
                //Inserta baja
                bajaDto = new BajaDto();
                bajaDto.StartNullDto();
                bajaDto.sCURPNino = solicitudExtentedDto.sCURPNino;
                ibConsecutivo = bajaDao.GET_CONSECUTIVO_BAJA(bajaDto);
                // Convert.ToInt32 throws OverflowException if the DAO returns a value outside the
                // Int32 range.
                bajaDto.iConsecutivo = Convert.ToInt32(ibConsecutivo);
                bajaDto.dFechaBaja = dultimoDiaServicio;
                bajaDto.sCveTipoBaja = sTipoBaja;
                // Formats the enum's numeric value with two digits, so a value of 3 would become
                // "03".
                bajaDto.sCveMotivoBaja = ((short)MotivosBajaDto.InscritoSinAsistir).ToString("00");
                bajaDto.sObservaciones = "";
                banderaReturn = bajaDao.INSERT_BAJA(bajaDto);
              
                //Actualiza Solicitud
                solicitudDto = new SolicitudDto();
                solicitudDto.StartNullDto();
                solicitudDto.siAnio = solicitudExtentedDto.siAnio;
                solicitudDto.dcFolio = solicitudExtentedDto.dcFolio;
                solicitudDto.sObservaciones = "";
                solicitudDto.iCveEstatus = (short)EstatusSolicitudDto.BajaPorDevolucion;
                // Unlike the first two passes, this update also carries the probable enrolment
                // date.
                solicitudDto.dFechaProbableInscripcion = solicitudExtentedDto.dFechaProbableInscripcion;
                solicitudDto.dFechaCancelacion = DateTime.Now;
                solicitudDto.iIdMotivoCancelacion = 5;
                solicitudDto.iIdMedioCancelacion = (short)MedioCancelacionDto.SistemaAutomatico;
                solicitudDto.iCveEstatusAlCancelar = (short)EstatusSolicitudDto.Inscrito;
                banderaReturn = solicitudDao.UPDATE_SOLICITUD(solicitudDto);

                //Actualiza Nino
                ninoDto = new NinoDto();
                ninoDto.StartNullDto();
                ninoDto.sCURPNino = solicitudExtentedDto.sCURPNino;
                ninoDto.siCveEstatus = (short)EstatusSolicitudDto.BajaPorDevolucion;
                banderaReturn = ninoDao.UPDATE_NINO(ninoDto);
            }

            return banderaReturn;
        }


        /// <summary>
        /// Returns the requests cancelled by the pending and in-process passes. The list is never
        /// cleared, so a second run of the same instance would add to the first run's entries.
        /// </summary>
        public List<SolicitudDto> GetListaSolicitudDto() 
        {
            return returnListSolicitudDto;
        }

        
    }
}
