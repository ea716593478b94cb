/*
 * Cancels outstanding requests and drops enrolled children; IsTransactional returns true.
 * PerformOperation reads the last attendance of the month for the given AsistenciaDto and maps the
 * cancellation type to a status. It then calls CancelaSolicitudesPendientes,
 * CancelaSolicitudesEnTramite and BajaMenoresInscritos in that order. The first two helpers move
 * requests with status 1 and 2, and their children, to that status. The third inserts a baja for
 * each request with status 3 and moves request and child to status 4.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;

using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto;

using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;


namespace BELDETOR.Command.Interfases
{
    public class IntCancelaSolicitudesPendienteTramiteInscritoCmd : AbstractCmd
    {
        /// <summary>
        /// Search filter shared by all three helpers. Only CancelaSolicitudesPendientes creates it,
        /// so the other two must run after that method.
        /// </summary>
        private SolicitudExtendedDto solicitudExtendedDto;
        private List<SolicitudExtendedDto> listSolicitudExtendedDto;

        /// <summary>
        /// Constructor argument; 2 and 3 are the only values PerformOperation maps to a status.
        /// </summary>
        private short iTipoCancelacion = 0;
        private string sTipoBaja = "";
        /// <summary>
        /// Status written to requests and children by the first two helpers: 15 when
        /// iTipoCancelacion is 2, 14 when it is 3, and 0 for any other value.
        /// </summary>
        private short iEstatus = 0;

        private AsistenciaDto asistenciaDto;
        private SolicitudDto solicitudDto;
        private NinoDto ninoDto;
        private AseguradoDto aseguradoDto;
        private BajaDto bajaDto;
        private string OIDBitacora = "";

        /// <summary>
        /// PerformOperation replaces this with the date of the last attendance of the month, and
        /// BajaMenoresInscritos uses it as every baja date.
        /// </summary>
        DateTime dultimoDiaServicio = DateTime.Now;
        private List<SolicitudDto> returnListSolicitudDto = new List<SolicitudDto>();

        public IntCancelaSolicitudesPendienteTramiteInscritoCmd(short iTipoCancelacion, AsistenciaDto asistencia)
        {
            this.iTipoCancelacion = iTipoCancelacion;
            this.asistenciaDto = asistencia;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "IntCancelaSolicitudesPendienteTramiteInscritoCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bResultado = false;

            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            // Both the DAO result and its dFecha must be present, because reading Value of an
            // empty nullable date throws InvalidOperationException.
            dultimoDiaServicio = asistenciaDao.GET_ULTIMA_ASISTENCIA_MES(asistenciaDto).dFecha.Value;

            sTipoBaja = "01";

            if (this.iTipoCancelacion == 2)
            {
                iEstatus = 15;
            }
            if (this.iTipoCancelacion == 3)
            {
                iEstatus = 14;
            }

            // Order matters: this call creates the shared filter DTO that the next two helpers
            // reuse.
            CancelaSolicitudesPendientes();

            CancelaSolicitudesEnTramite();
            BajaMenoresInscritos();

            bResultado = true;

            return bResultado;
        }

        private bool CancelaSolicitudesPendientes() 
        {
            bool s = false;

                listSolicitudExtendedDto = new List<SolicitudExtendedDto>();
                SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
                NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

                this.solicitudExtendedDto = new SolicitudExtendedDto();
                this.solicitudExtendedDto.iCveEstatus = 1;//Registradas
            
                listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_POR_ESTATUS(this.solicitudExtendedDto);
                // The loop variable has the same name as the field and hides it inside the loop,
                // while this.solicitudExtendedDto stays the filter.
                foreach (SolicitudExtendedDto solicitudExtendedDto in listSolicitudExtendedDto)
                {
                    //nulifica la solicitud
                    this.solicitudDto = new SolicitudDto();
                    this.solicitudDto.StartNullDto();
                    // The update is keyed by the year and folio of the found request. It records
                    // the current time, cancellation motive 5, medium 2 and the prior status 1.
                    this.solicitudDto.siAnio = solicitudExtendedDto.siAnio;
                    this.solicitudDto.dcFolio = solicitudExtendedDto.dcFolio;
                    this.solicitudDto.sObservaciones = "";
                    this.solicitudDto.iCveEstatus = Convert.ToInt16(iEstatus);
                    this.solicitudDto.dFechaCancelacion = DateTime.Now;
                    this.solicitudDto.iIdMotivoCancelacion = 5;
                    this.solicitudDto.iIdMedioCancelacion = 2;
                    this.solicitudDto.iCveEstatusAlCancelar = 1;//Registradas


                    s = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
                    returnListSolicitudDto.Add(this.solicitudDto);

                    this.ninoDto = new NinoDto();
                    this.ninoDto.StartNullDto();
                    this.ninoDto.sCURPNino = solicitudExtendedDto.sCURPNino;
                    this.ninoDto.siCveEstatus = Convert.ToInt16(iEstatus);

                    // The child is found by CURP and gets the same status as its request. s keeps
                    // only the last update's result, and stays false when no request matched.
                    s = ninoDao.UPDATE_NINO(ninoDto);
                }

            return s;
        }

        private bool CancelaSolicitudesEnTramite()
        {
            bool s = false;

                listSolicitudExtendedDto = new List<SolicitudExtendedDto>();
                SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
                NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            
                // Reuses the filter created in CancelaSolicitudesPendientes and changes only its
                // status to 2. Calling this method first would dereference a null field.
                this.solicitudExtendedDto.iCveEstatus = 2;//En Tramite
                listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_POR_ESTATUS(this.solicitudExtendedDto);
                foreach (SolicitudExtendedDto solicitudExtendedDto in listSolicitudExtendedDto)
                {
                    //nulifica la solicitud
                    this.solicitudDto = new SolicitudDto();
                    this.solicitudDto.StartNullDto();
                    this.solicitudDto.siAnio = solicitudExtendedDto.siAnio;
                    this.solicitudDto.dcFolio = solicitudExtendedDto.dcFolio;
                    this.solicitudDto.sObservaciones = "";
                    this.solicitudDto.iCveEstatus = Convert.ToInt16(iEstatus);
                    this.solicitudDto.dFechaCancelacion = DateTime.Now;
                    this.solicitudDto.iIdMotivoCancelacion = 5;
                    this.solicitudDto.iIdMedioCancelacion = 2;
                    // Same update as for pending requests, except that 2 is recorded as the status
                    // before cancellation.
                    this.solicitudDto.iCveEstatusAlCancelar = 2;//En Tramite

                    s = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
                    returnListSolicitudDto.Add(this.solicitudDto);

                    this.ninoDto = new NinoDto();
                    this.ninoDto.StartNullDto();
                    this.ninoDto.sCURPNino = solicitudExtendedDto.sCURPNino;
                    this.ninoDto.siCveEstatus = Convert.ToInt16(iEstatus);

                    s = ninoDao.UPDATE_NINO(ninoDto);
                }

            return s;
        }

        private bool BajaMenoresInscritos() 
        {
            bool s = false;

                listSolicitudExtendedDto = new List<SolicitudExtendedDto>();
                SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
                BajasDao bajaDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
                NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

                // Status 3 selects the requests whose children are dropped; iEstatus is not used
                // in this helper.
                this.solicitudExtendedDto.iCveEstatus = 3;
                listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_POR_ESTATUS(this.solicitudExtendedDto);
                        
                long lConsecutivo = 0;
                
                foreach (SolicitudExtendedDto solicitudExtendedDto in listSolicitudExtendedDto)
                {
                    //Baja de Nino    

                    this.bajaDto = new BajaDto();
                    this.bajaDto.StartNullDto();
                    this.bajaDto.sCURPNino = solicitudExtendedDto.sCURPNino;
                    // The consecutive number is read per child before the insert. Convert.ToInt32
                    // throws OverflowException if the value exceeds Int32.MaxValue.
                    lConsecutivo = bajaDao.GET_CONSECUTIVO_BAJA(bajaDto);
                    this.bajaDto.iConsecutivo = Convert.ToInt32(lConsecutivo);
                    // Example: if the month's last attendance was on the 28th, every baja in this
                    // run is dated the 28th, not today. Tipo "01" and motivo "08" are fixed for
                    // all of them.
                    this.bajaDto.dFechaBaja = this.dultimoDiaServicio;
                    this.bajaDto.sCveTipoBaja = sTipoBaja;

                    this.bajaDto.sCveMotivoBaja = "08";


                    this.bajaDto.sObservaciones = "";

                    s = bajaDao.INSERT_BAJA(bajaDto);

                    //nulifica la solicitud
                    this.solicitudDto = new SolicitudDto();
                    this.solicitudDto.StartNullDto();
                    this.solicitudDto.siAnio = solicitudExtendedDto.siAnio;
                    this.solicitudDto.dcFolio = solicitudExtendedDto.dcFolio;
                    this.solicitudDto.sObservaciones = "";
                    // The request goes to status 4, keeps its probable enrolment date and records
                    // 3 as its status before cancellation. It is not added to
                    // returnListSolicitudDto.
                    this.solicitudDto.iCveEstatus = 4;
                    this.solicitudDto.dFechaProbableInscripcion = solicitudExtendedDto.dFechaProbableInscripcion;
                    this.solicitudDto.dFechaCancelacion = DateTime.Now;
                    this.solicitudDto.iIdMotivoCancelacion = 5;
                    this.solicitudDto.iIdMedioCancelacion = 2;
                    this.solicitudDto.iCveEstatusAlCancelar = 3;

                    s = solicitudDao.UPDATE_SOLICITUD(solicitudDto);

                    this.ninoDto = new NinoDto();
                    this.ninoDto.StartNullDto();
                    this.ninoDto.sCURPNino = solicitudExtendedDto.sCURPNino;
                    this.ninoDto.siCveEstatus = 4;

                    s = ninoDao.UPDATE_NINO(ninoDto);
                }

            return s;
        }

        /// <summary>
        /// Returns the requests updated by the first two helpers. The list is empty before
        /// PerformOperation or when no request matched.
        /// </summary>
        public List<SolicitudDto> GetListaSolicitudDto()
        {
            return this.returnListSolicitudDto;
        }
    }
}
