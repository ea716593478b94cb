/*
 * Loads everything needed to show one solicitud. First it searches solicitudes by group, then
 * loads the child by the CURP of the first match. If the child has an inscription date, it loads
 * the sala for the inscription month and, for Inscrito status, the first registered sala plus a
 * recalculated sala. Last, it reads the child's latest baja date and, when one exists, the latest
 * orientation date among the child's solicitudes. Each step stores its result in a field; later
 * steps read those fields, and the public getters expose them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.VisualBasic;
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;
using Constants = BELDETOR.Framework.Util.Constants;


namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolicitudCmd : AbstractCmd
    {
        /// <summary>
        /// Caller's filter. Its iCveEstatus, sCveDelegacion and sNumeroUnidad are also read when
        /// the sala is recalculated.
        /// </summary>
        private SolicitudExtendedDto solicitudExtendedDto;        
        private List<SolicitudExtendedDto> listSolicitudExtendedDto;        
        private NinoDto resultNinoDto;
        /// <summary>
        /// Starts as an empty DTO, so GetResultSalaNino returns an empty object, not null, when the
        /// month lookup never runs. When the lookup does run, this holds the DAO result, which may
        /// be null.
        /// </summary>
        private SalaNinoDto resultSalaNinoDto = new SalaNinoDto();
        private List<SalaNinoExtendedDto> listPrimerSalaNinoInscritoExtendedDto;
        /// <summary>
        /// Shared lookup key. BuscarNinoByCurp sets its sCURPNino, and the sala, baja and CURP
        /// searches later reuse that same CURP.
        /// </summary>
        private NinoDto ninoDto = new NinoDto();
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private SalaNinoExtendedDto salaNinoExtendedDto = new SalaNinoExtendedDto();
        private SalaNinoExtendedDto resultSalaNinoExtendedDto;
        private NumeroSalaDto numeroSalaDto = new NumeroSalaDto();
        private NumeroSalaDto resultNumeroSalaDto;
        /// <summary>
        /// Becomes true only when a calculated sala with a lower number than the first registered
        /// sala is found and appended to listPrimerSalaNinoInscritoExtendedDto.
        /// </summary>
        private bool avtivarSalaInicial = false;
        /// <summary>
        /// Stays null unless the latest baja date is later than DateTime.MinValue.
        /// </summary>
        private DateTime? fechaUltimaBajaNino;
        /// <summary>
        /// Assigned only when a baja date exists; otherwise it keeps its default of null.
        /// </summary>
        private DateTime? fechaOrientacionInicialUltimaSolicitudNino;

        public InscripcionBuscarSolicitudCmd(SolicitudExtendedDto dto)
        {
            this.solicitudExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            return this.solicitudExtendedDto.ToString();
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
        /// The result is false with a "Folio Inválido" validation error when no solicitud matches.
        /// It is false with no error when the child is not found. Otherwise it is true, unless the
        /// Inscrito branch finds no first sala.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool correcto = false;

            if (this.BuscarFolioSolicitud())
            {
                if (this.BuscarNinoByCurp())
                {
                    correcto = true;
                    // A date equal to DateTime.MinValue means the child has no inscription, so
                    // both sala lookups are skipped.
                    if (resultNinoDto.dFechaInscripcion != DateTime.MinValue)
                    {
                        // The return value is ignored, so a missing sala for the month does not
                        // change the result.
                        this.BuscarSalaNinoByCurpMesIngreso();
                        // Only for Inscrito status does the outcome of the first-sala search
                        // decide what the command returns.
                        if (this.solicitudExtendedDto.iCveEstatus == Convert.ToInt16(Constants.EEstatus.Inscrito))
                        {
                            correcto = this.BuscarPrimerSalaNinoInscrito();
                        }
                    }

                    // The baja lookup runs for every child that was found, whether or not the
                    // child has an inscription date.
                    BajasDao bajaDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
                    this.fechaUltimaBajaNino = bajaDao.GET_MAX_FECHA_BAJA(new BajaDto { sCURPNino = ninoDto.sCURPNino }).dFechaBaja;

                    // With a nullable operand, the lifted comparison is false for null, so both a
                    // null date and MinValue take the else branch.
                    if (fechaUltimaBajaNino > DateTime.MinValue)
                    {
                        SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
                        List<SolicitudDto> listSolicitudCurp = solicitudDao.SEARCH_SOLICITUD_POR_CURP(ninoDto.sCURPNino);
                        // Takes the latest dFechaOrientacionInicial among this CURP's solicitudes
                        // whose status code is 4.
                        this.fechaOrientacionInicialUltimaSolicitudNino = listSolicitudCurp
                            .Where(s => s.iCveEstatus == 4)
                            .Max(s => s.dFechaOrientacionInicial);
                    }
                    else
                    {
                        // Turns a MinValue or null baja date into null, so
                        // GetResultFechaUltimaBajaNino reports that no baja exists.
                        this.fechaUltimaBajaNino = null;
                    }

                }
                else
                {
                    return correcto;
                }
            }
            else
            {
                AddValidationError("Folio Inválido");
                return correcto;
            }
            return correcto;
        }

        /// <summary>
        /// Returns true when the group search returns at least one row. The list is kept for
        /// GetResultSolicitud and for BuscarNinoByCurp, which reads element 0.
        /// </summary>
        private bool BuscarFolioSolicitud()
        {
            bool correcto = false;
            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_BY_GROUP(this.solicitudExtendedDto);
            if (listSolicitudExtendedDto.Count > 0)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        private bool BuscarNinoByCurp()
        {
            bool correcto = false;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            // When several solicitudes match, only the first one's CURP is used.
            ninoDto.sCURPNino = listSolicitudExtendedDto[0].sCURPNino;
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
            if (resultNinoDto != null)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        /// <summary>
        /// Looks up the sala by CURP plus the inscription month. The return value is discarded by
        /// PerformOperation.
        /// </summary>
        private bool BuscarSalaNinoByCurpMesIngreso()
        {
            bool correcto = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            salaNinoDto.sCURPNino = ninoDto.sCURPNino;
            // Builds a year-month key: the four-digit year followed by the month padded to two
            // digits. For example, month 3 of a given year becomes the year followed by "03".
            salaNinoDto.sMesIngreso = resultNinoDto.dFechaInscripcion.Value.Year.ToString() + resultNinoDto.dFechaInscripcion.Value.Month.ToString("00");
            resultSalaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);
            if (resultSalaNinoDto != null)
            {
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }

        /// <summary>
        /// Loads the child's first registered sala and recalculates the sala the child should be in
        /// today. If the recalculated sala has a lower number, its name is appended to the list.
        /// </summary>
        private bool BuscarPrimerSalaNinoInscrito()
        {
            bool correcto = false;
            // This local variable hides the salaNinoDto field, so the month lookup's DTO is left
            // untouched.
            SalaNinoDto salaNinoDto = new SalaNinoDto();
            SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            salaNinoDto.sCURPNino = resultNinoDto.sCURPNino;
            listPrimerSalaNinoInscritoExtendedDto = salaNinoDao.SEARCH_PRIMER_SALA_NINO_INSCRITO(salaNinoDto);
            // An empty list makes this return false, and PerformOperation passes that false
            // through.
            if (this.listPrimerSalaNinoInscritoExtendedDto.Count > 0) {
                this.salaNinoExtendedDto.sCveDelegacion = this.solicitudExtendedDto.sCveDelegacion;
                this.salaNinoExtendedDto.sCveNumeroUnidad = this.solicitudExtendedDto.sNumeroUnidad;
                // DateDiff(Day, inscription, birth) is birth minus inscription in days, which is
                // negative. For a child born 400 days before inscription the difference is -400,
                // so the adjusted birth date is now minus 401 days. The calculation therefore sees
                // the child's age at inscription plus one day, measured from today.
                this.salaNinoExtendedDto.dFechaNacimiento = DateTime.Now.AddDays(
                    (DateAndTime.DateDiff(DateInterval.Day, this.resultNinoDto.dFechaInscripcion.Value.Date,
                        this.resultNinoDto.dFechaNacimiento.Value.Date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) -
                     1));

                // The status value picks the calculation: 1 or 3 use GET_CALCULA_SALA_NINO, and 2
                // uses the solicitud variant, which also needs the CURP. Any other value leaves
                // resultSalaNinoExtendedDto null.
                this.salaNinoExtendedDto.iParametroCalculaSala = this.solicitudExtendedDto.iCveEstatus.Value;
                if (this.salaNinoExtendedDto.iParametroCalculaSala == 1 ||
                    this.salaNinoExtendedDto.iParametroCalculaSala == 3)
                {
                    this.resultSalaNinoExtendedDto = salaNinoDao.GET_CALCULA_SALA_NINO(this.salaNinoExtendedDto);
                }
                else if (this.salaNinoExtendedDto.iParametroCalculaSala == 2)
                {
                    this.salaNinoExtendedDto.sCURPNino = this.resultNinoDto.sCURPNino;
                    this.resultSalaNinoExtendedDto =
                        salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(this.salaNinoExtendedDto);
                }

                // When no calculated sala exists, the list stays as loaded and the method still
                // returns true.
                if (this.resultSalaNinoExtendedDto != null)
                {
                    // Sala keys are compared as numbers after Convert.ToInt64. A null key converts
                    // to 0, and a key that is not numeric throws a FormatException.
                    if (Convert.ToInt64(this.listPrimerSalaNinoInscritoExtendedDto[0].sCveNumeroSala) >
                        Convert.ToInt64(this.resultSalaNinoExtendedDto.sCveNumeroSala))
                    {

                        NumeroSalaDao numeroSalaDao = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);
                        this.numeroSalaDto.sCveNumeroSala = this.resultSalaNinoExtendedDto.sCveNumeroSala;
                        this.resultNumeroSalaDto = numeroSalaDao.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);
                        if (this.resultNumeroSalaDto != null)
                        {
                            SalaNinoExtendedDto salaExtendedDto = new SalaNinoExtendedDto();
                            salaExtendedDto.sCveNumeroSala = this.resultNumeroSalaDto.sCveNumeroSala;
                            salaExtendedDto.sDescripcion = this.resultNumeroSalaDto.sDescripcion;
                            // The calculated sala is appended at the end, so element 0 is still
                            // the first registered sala.
                            this.listPrimerSalaNinoInscritoExtendedDto.Add(salaExtendedDto);
                            this.avtivarSalaInicial = true;
                        }

                        else
                        {

                        }
                    }
                }
                else
                {

                }

                // True whenever a first sala exists, whatever the recalculation produced.
                correcto = true;
            }
            else
            {
                correcto = false;
            }

            return correcto;
        }


        /// <summary>
        /// The getters return whatever the steps stored. Fields of steps that were never reached
        /// stay null, except resultSalaNinoDto.
        /// </summary>
        public List<SolicitudExtendedDto> GetResultSolicitud()
        {
            return this.listSolicitudExtendedDto;
        }

        public NinoDto GetResultNino()
        {
            return this.resultNinoDto;
        }

        public SalaNinoDto GetResultSalaNino() {
            return this.resultSalaNinoDto;
        }

        public List<SalaNinoExtendedDto> GetResultPrimerSalaNinoIncrito()
        {
            return this.listPrimerSalaNinoInscritoExtendedDto;
        }

        /// <summary>
        /// Lets the caller know that the last entry of the first-sala list is the recalculated
        /// sala.
        /// </summary>
        public bool ActivaSalaInicial()
        {
            return this.avtivarSalaInicial;
        }

        public DateTime? GetResultFechaUltimaBajaNino()
        {
            return this.fechaUltimaBajaNino;
        }

        public DateTime? GetResultFechaOrientacionInicialUltimaSolicitudNino()
        {
            return this.fechaOrientacionInicialUltimaSolicitudNino;
        }
    }

}
