using System;
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dto.HuellaDigital;


namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Clase AbstractCmd de InscripcionAceptarModificarCurpHDCmd
    /// Encargada de actualizar modificar exitosamente, curp, huella digital del niño si se encuentra 
    /// con reserva; si es solicitud la modifica en solicitud, asegurado y niño.
    /// </summary>
    public class InscripcionAceptarModificarCurpHDCmd : AbstractCmd
    {

        private SolicitudDto solicitudDto = new SolicitudDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private NinoExtendedInscripcionDto ninoDto = new NinoExtendedInscripcionDto();
        private List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();
        private HDDigitalHuellaExtendedDto dtoHD;

        /// <summary>
        /// Metodo para delegar la cordinación de una labor a otro metodo.
        /// </summary>
        /// <param name="sMensaje">Mensaje que se mostrara al usuario.</param>
        public delegate void Alert(string sMensaje);
        /// <summary>
        /// Evento para delegar la cordinación de una labor a otro método.
        /// </summary>
        public event Alert Alerta;

        /// <summary>
        /// Método constructor de la clase.
        /// </summary>
        /// <param name="solDto">Dto del solicitud que contiene los datos de la solicitud.</param>
        /// <param name="asegDto">Dto del asegurado que contiene los datos del asegurado.</param>
        /// <param name="empAseguradoDto">Dto de la empresa asegurado que contiene los datos de la empresa asegurado.</param>
        /// <param name="salNinDto">Dto de la sala nino.</param>
        /// <param name="ninDto">Dto del nino que contiene los datos de nino.</param>
        /// <param name="huellaDigDto">Dto de la huella digital del niño.</param>
        public InscripcionAceptarModificarCurpHDCmd(SolicitudDto solDto, AseguradoDto asegDto,
            EmpresaAseguradoDto empAseguradoDto, SalaNinoDto salNinDto, NinoExtendedInscripcionDto ninDto, HDDigitalHuellaExtendedDto huellaDigDto)
        {
            solicitudDto = solDto;
            aseguradoDto = asegDto;
            empAsegDto = empAseguradoDto;
            salaNinoDto = salNinDto;
            ninoDto = ninDto;
            dtoHD = huellaDigDto;
            bIsEncrypted = true;
        }


        /// <summary>
        /// Método para obtener el nombre de la clase
        /// </summary>
        /// <returns>Nombre concreto de la clase</returns>
        protected override string GetName()
        {
            return "InscripcionAceptarModificarCurpHDCmd";
        }


        /// <summary>
        /// Método para obtener el argumentos del error
        /// </summary>
        /// <returns>Retorna en caso de que exista un error</returns>
        protected override string GetArgumentString()
        {
            return "";
        }


        /// <summary>
        /// Metodo para habilitar transacciones.
        /// </summary>
        /// <returns>Booleano que determina si se habilito o no la transacción.</returns>
        protected override bool IsTransactional()
        {
            return true;
        }


        /// <summary>
        /// Método para validar que la entrada de datos
        /// es correcta de acuerdo a reglas de negocios
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            bool bResultado = true;
            return bResultado;
        }


        /// <summary>
        /// Metodo para comunicar los mensajes de la clase a la capa de presentación.
        /// </summary>
        /// <param name="sMensaje">Mensaje resultado de los procedimientos.</param>
        private void EnviaAlertaPresentacion(string sMensaje)
        {
            if (Alerta != null)
            {
                Alerta(sMensaje);
            }
        }



        /// <summary>
        /// Método para realizar operación de guardado de datos
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            AseguradoDao asegDao = new AseguradoDao(sqlConnection, sqlTransaction);
            HuellaDigitalDao huellaDigDAO = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empAseguraodDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            HistorialFechaInscripcionDao historialFIDao = new HistorialFechaInscripcionDao(sqlConnection, sqlTransaction);
            AseguradoDto aseguradoConsultaDto = new AseguradoDto();
            NinoDto ninoDtoConsulta = new NinoDto();
            EmpresaAseguradoDto empAseguradoConsultaDto = new EmpresaAseguradoDto();
            HistorialFechaInscripcionDto histDto = new HistorialFechaInscripcionDto();

            // ValidaSolicitud runs first so that an invalid modality stops the command before any
            // row is written. The assignment also makes false the result when it fails.
            if (bResultado = ValidaSolicitud())
            {
                ninoDtoConsulta = ninoDao.GET_NINO_BY_CURP(ninoDto);
                if (ninoDtoConsulta != null)
                {
                    // The child found by CURP must belong to the guardian being edited. A
                    // different NSS means the form is out of step with the database, so nothing is
                    // updated.
                    if (ninoDtoConsulta.sNSS != aseguradoDto.sNSS)
                    {
                        AddValidationError("Se detecto una inconsistencia, cierre todas las ventanas e intente de nuevo modificar.");
                        return false;
                    }
                }
                else
                {
                    AddValidationError("No se pudo obtener el niño.");
                    return false;
                }
                    // Each call is combined into bResultado, so a false result from any DAO call in
                    // this block reaches the caller.
                    bResultado &= solDao.UPDATE_SOLICITUD(solicitudDto);
                    bResultado &= asegDao.UPDATE_ASEGURADO(aseguradoDto);
                    bResultado &= huellaDigDAO.UPDATE_HUELLA_DIGITAL_CURP(dtoHD);
                    // The employer link is keyed by NSS. If no row exists for that NSS one is
                    // inserted, otherwise the existing row is updated.
                    empAseguradoConsultaDto = empAseguraodDao.GET_EMPRESA_ASEGURADO_BY_NSS(empAsegDto);
                    if (empAseguradoConsultaDto != null)
                    {
                        bResultado &= empAseguraodDao.UPDATE_EMPRESA_ASEGURADO(empAsegDto);
                    }
                    else
                    {
                        bResultado &= empAseguraodDao.INSERT_EMPRESA_ASEGURADO(empAsegDto);
                    }
                    // Status 3 is the only status for which room months are generated and
                    // enrolment-date history is recorded.
                    if (solicitudDto.iCveEstatus == 3)
                    {
                        // The return value of ModificaSalaNino is ignored, so a failed room insert
                        // or update does not change bResultado.
                        ModificaSalaNino();
                    }
                    if (ninoDto.bEnableCboSalaInicial != false)
                    {
                        bResultado &= salaNinoDao.UPDATE_SALANINO(salaNinoDto);
                    }
                    if (solicitudDto.iCveEstatus == 3)
                    {
                        // The child is read again here so the stored enrolment date can be
                        // compared with the new one before UPDATE_NINO overwrites it.
                        ninoDtoConsulta = ninoDao.GET_NINO_BY_CURP(ninoDto);

                        if (ninoDtoConsulta != null)
                        {
                            // A history row is written only when the date actually changes. Both
                            // dates are read with .Value, so both must have a value.
                            if (ninoDtoConsulta.dFechaInscripcion != ninoDto.dFechaInscripcion
                                && ninoDtoConsulta.dFechaInscripcion.HasValue && ninoDto.dFechaInscripcion.HasValue)
                            {
                                histDto.sCURPNino = ninoDto.sCURPNino;
                                histDto.dFechaInscripcionAnterior = ninoDtoConsulta.dFechaInscripcion.Value;
                                histDto.dFechaInscripcionNueva = ninoDto.dFechaInscripcion.Value;
                                histDto.dFechaCambio = DateTime.Now;
                                bResultado &= historialFIDao.INSERT_HISTORIAL_FECHA_INSCRIPCION(histDto);
                            }
                        }
                        else
                        { 
                            AddValidationError("No se pudo obtener el niño");
                            return false;
                        }
                    }
                    
                    // For any status other than 3, the birth date is cleared on the DTO before
                    // UPDATE_NINO.
                    if (solicitudDto.iCveEstatus != 3)
                    {
                        ninoDto.dFechaNacimiento = null;
                    }
                    // The modification counter is always set to 1 on this path, whatever value it
                    // had.
                    ninoDto.iNumeroModificacion = 1;
                    bResultado &= ninoDao.UPDATE_NINO(ninoDto);
            }
            return bResultado;
        }

        private bool ExisteNinoEnSala()
        {
            bool bResultado = false;

            BELDETOR.Dao.SalaNinoDao salaNinoDAO = new SalaNinoDao(sqlConnection, sqlTransaction);
            listSalaNinoDto = salaNinoDAO.GET_NINO_EXISTE_EN_SALA(salaNinoDto);
            if (listSalaNinoDto.Count > 0)
            {
                bResultado = true;
            }
            else
            {
                bResultado = false;
            }
            return bResultado;
        }

        private bool HayCupoSala(string sala)
        {
            bool bResultado = false;

            BELDETOR.Dao.SalaNinoDao salaNinoDAO = new SalaNinoDao(sqlConnection, sqlTransaction);
            BELDETOR.Dao.SalaDao salaDAO = new SalaDao(sqlConnection, sqlTransaction);
            SalaNinoDto salaNinoDto = new SalaNinoDto();
            SalaDto salaDto = new SalaDto();
            long iNumCapacidadOcuadpaSala = 0;
            long iNumCapacidadPermitidaSala = 0;

            // The month key is year followed by a two-digit month, for example March 2016 gives
            // "201603".
            salaNinoDto.sMesIngreso = this.ninoDto.dFechaInscripcion.Value.Year.ToString() + this.ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2, '0');
            salaNinoDto.sCveNumeroSala = sala;
            iNumCapacidadOcuadpaSala = salaNinoDAO.COUNT_CAPACIDAD_OCUPADA(salaNinoDto);
            salaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            salaDto.sCveDelegacion = Constants.gsCveDelegacion;
            salaDto.sCveNumeroSala = sala;
            salaDto = salaDAO.GET_CAPACIDAD_POR_SALA(salaDto);
            // The allowed occupancy is capacity plus 15%, rounded up. For example, capacity 20
            // gives 20 × 1.15 = 23, and capacity 10 gives 11.5, which rounds up to 12.
            iNumCapacidadPermitidaSala = Convert.ToInt64(Math.Ceiling((Convert.ToDouble(salaDto.iCapacidad) * 1.15)));
            // The room has space only if adding this child stays within the allowed figure. With
            // 23 allowed and 22 already occupied, the result is true.
            if (iNumCapacidadOcuadpaSala + 1 <= iNumCapacidadPermitidaSala)
            {
                bResultado = true;
            }
            return bResultado;
        }

        /// <summary>
        /// Metodo para validar la solicitud
        /// </summary>
        /// <returns></returns>
        private bool ValidaSolicitud()
        {
            bool bResultado = true;

            ModalidadAseguramientoDao modalidadDAO = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);
            ModalidadAseguramientoDto modalidadDto = new ModalidadAseguramientoDto();
            modalidadDto.sCveModalidad = empAsegDto.sCveModalidad;
            // A null return means the modality key taken from the employer data is not in the
            // catalogue.
            modalidadDto = modalidadDAO.GET_MODALIDADA_BY_CVEMODALIDAD(modalidadDto);
            if (modalidadDto == null)
            {
                AddValidationError("Modalidad inválida, verifique el número de registro patronal");
                bResultado = false;
            }

            return bResultado;
        }



        /// <summary>
        /// Metodo para actualizar la sala nino, para solicitud.
        /// </summary>
        /// <returns></returns>
        private bool ModificaSalaNino()
        {
            bool bResultado = true;
            DateTime dFecha = DateTime.Now;
            SalaNinoDao snDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaNinoDto snDto = new SalaNinoDto();
            string sMesIngreso = "";
            bool tieneSala = false;

            // The walk starts at the application's enrolment month and moves forward one month per
            // pass.
            dFecha = solicitudDto.dFechaInscripcion.Value;
            while (!tieneSala)
            {
                sMesIngreso = dFecha.Year.ToString() + dFecha.Month.ToString().PadLeft(2, '0');
                // The lookup uses the salaNinoDto field and not snDto, so its arguments do not
                // depend on sMesIngreso. The loop ends when this call returns a row, when no room is
                // computed, or once sMesIngreso reaches the month of that field.
                snDto = snDao.GET_SALA_BY_CURP_MESING(salaNinoDto);
                if (snDto == null)
                {
                    InscripcionDto solicitudSearchDto = new InscripcionDto();
                    List<SalaNinoExtendedDto> listSalNinDto = new List<SalaNinoExtendedDto>();
                    solicitudSearchDto.sCveDelegacion = Constants.gsCveDelegacion;
                    solicitudSearchDto.sCveNumUnidad = Constants.gsCveNumeroUnidad;
                    solicitudSearchDto.dFechaNacimiento = ninoDto.dFechaNacimiento.Value;
                    solicitudSearchDto.dFechaProbableInscripcion = solicitudDto.dFechaInscripcion.Value;
                    // The room is computed from the birth date and the requested enrolment date,
                    // and the first result is used. An empty result writes nothing and ends the walk.
                    listSalNinDto = snDao.SEARCH_CALCULA_SALA_POR_NINO_FECHA(solicitudSearchDto);
                    if (listSalNinDto.Count > 0)
                    {
                        snDto = new SalaNinoDto();
                        snDto.sCURPNino = ninoDto.sCURPNino;
                        snDto.sMesIngreso = sMesIngreso;
                        // Rooms created here are always given shift "01".
                        snDto.sCveTurno = "01";
                        snDto.sCveNumeroSala = listSalNinDto[0].sCveNumeroSala;
                        snDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        snDto.sCveDelegacion = Constants.gsCveDelegacion;
                        snDto.dFechaRegistro = DateTime.Now;
                        SalaNinoDto snDtoReturn = new SalaNinoDto();
                        // This checks the built CURP and month pair to decide between an update
                        // and an insert, so duplicate rows are not created.
                        snDtoReturn = snDao.GET_SALA_BY_CURP_MESING(snDto);
                        if (snDtoReturn != null)
                        {
                            bResultado = snDao.UPDATE_SALANINO(snDto);
                        }
                        else
                        {
                            bResultado = snDao.INSERT_SALANINO(snDto);
                        }
                    }
                    else
                        tieneSala = true;
                }
                else
                    tieneSala = true;
                if (string.CompareOrdinal(sMesIngreso, salaNinoDto.sMesIngreso) >= 0)
                    tieneSala = true;
                dFecha = dFecha.AddMonths(1);
            }
            return bResultado;
        }


        /// <summary>
        /// Metodo para actualizar la curp en las huellas digitales.
        /// </summary>
        /// <param name="dtoHuellas"></param>
        /// <returns></returns>
        private bool ModificarCurpHuellas(HDDigitalHuellaExtendedDto dtoHuellas)
        {
            bool bResultado = true;
            HuellaDigitalDao huellaDigDAO = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            bResultado = huellaDigDAO.UPDATE_HUELLA_DIGITAL_CURP(dtoHuellas);
            return bResultado;
        }

    }
}
