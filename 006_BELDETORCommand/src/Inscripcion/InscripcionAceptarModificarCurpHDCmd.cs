/*
 * Saves an edited enrolment application, together with the insured person, the fingerprint CURP,
 * the employer link, the child, the room rows and the enrolment-date history, through DAOs that
 * share one connection and transaction. PerformOperation first checks the modality with
 * ValidaSolicitud and checks that the child found by CURP has the insured person's NSS; only then
 * does it write. When the application status is 3, ModificaSalaNino fills monthly room rows, and a
 * history row is added if the enrolment date changed. The constructor's DTO fields are shared by
 * PerformOperation and the private helpers, and each write's result is ANDed into the returned
 * flag.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAceptarModificarCurpHDCmd : AbstractCmd
    {
        /// <summary>
        /// These initialisers are replaced by the constructor's arguments, so the helpers always
        /// work on the caller's objects.
        /// </summary>
        SolicitudDto solicitudDto = new SolicitudDto();
        AseguradoDto aseguradoDto = new AseguradoDto();
        EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        NinoExtendedInscripcionDto ninoDto = new NinoExtendedInscripcionDto();
        HDDigitalHuellaExtendedDto dtoHD;
        /// <summary>
        /// Filled by ExisteNinoEnSala with the rows returned for salaNinoDto.
        /// </summary>
        List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();

        public delegate void Alert(string sMensaje);
        /// <summary>
        /// Raised only through EnviaAlertaPresentacion, which skips the call when no handler is
        /// attached.
        /// </summary>
        public event Alert Alerta;

        public InscripcionAceptarModificarCurpHDCmd(SolicitudDto solDto, AseguradoDto asegDto, EmpresaAseguradoDto empAseguradoDto, SalaNinoDto salNinDto, NinoExtendedInscripcionDto ninDto, HDDigitalHuellaExtendedDto huellaDigDto)
        {
            solicitudDto = solDto;
            aseguradoDto = asegDto;
            empAsegDto = empAseguradoDto;
            salaNinoDto = salNinDto;
            ninoDto = ninDto;
            dtoHD = huellaDigDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionAceptarModificarCurpHDCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        /// <summary>
        /// Returning true makes every DAO built from sqlConnection and sqlTransaction below share
        /// the same transaction.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            Boolean bValid = true;


            return bValid;
        }

        private void EnviaAlertaPresentacion(string sMensaje)
        {
            if (null != Alerta)
            {
                Alerta(sMensaje);
            }
        }

        /// <summary>
        /// The modality check and the CURP/NSS check both run before any write, so a failure in
        /// either leaves the data untouched. Every step combines its result into bValid, so the
        /// value returned is false when any write fails.
        /// </summary>
        protected override bool PerformOperation()
        {
            Boolean bValid = false;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            HuellaDigitalDao huellaDao = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empAsegDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
            SalaNinoDao salNinDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            HistorialFechaInscripcionDao hisInsDao = new HistorialFechaInscripcionDao(sqlConnection, sqlTransaction);

            AseguradoDto tmpAseguradoDto = new AseguradoDto();
            NinoDto tmpNinoDto = new NinoDto();
            EmpresaAseguradoDto tmpEmpasegDto = new EmpresaAseguradoDto();
            HistorialFechaInscripcionDto histDto = new HistorialFechaInscripcionDto();

            // This is an assignment, not a comparison: bValid takes the modality check result, and
            // when it is false no DAO write runs and false is returned.
            if (bValid = ValidaSolicitud())
            {
                // Looking the child up by CURP and comparing its NSS stops the save when the CURP
                // now belongs to another insured person.
                tmpNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
                if (tmpNinoDto != null)
                {
                    if (tmpNinoDto.sNSS != aseguradoDto.sNSS)
                    {
                        this.AddValidationError("Se detecto una inconsistencia, cierre todas las ventanas e intente de nuevo modificar.");
                        return false;
                    }
                }
                else
                {
                    this.AddValidationError("No se pudo obtener el niño.");
                    return false;
                }
                bValid &= solDao.UPDATE_SOLICITUD(solicitudDto);
                bValid &= aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                bValid &= huellaDao.UPDATE_HUELLA_DIGITAL_CURP(dtoHD);
                // The NSS lookup picks between updating the existing employer link and inserting a
                // new one, so the employer data is stored either way.
                tmpEmpasegDto = empAsegDao.GET_EMPRESA_ASEGURADO_BY_NSS(empAsegDto);
                if (tmpEmpasegDto != null)
                {
                    bValid &= empAsegDao.UPDATE_EMPRESA_ASEGURADO(empAsegDto);
                }
                else
                {
                    bValid &= empAsegDao.INSERT_EMPRESA_ASEGURADO(empAsegDto);
                }
                // For status 3 the monthly room rows are rebuilt before the single salaNinoDto
                // update below. The helper's result is not part of bValid.
                if (solicitudDto.iCveEstatus == 3)
                {
                    ModificaSalaNino();
                }
                // The room row from the form is written only when the child DTO's initial-room
                // flag is set.
                if (ninoDto.bEnableCboSalaInicial)
                {
                    bValid &= salNinDao.UPDATE_SALANINO(salaNinoDto);
                }

                if (solicitudDto.iCveEstatus == 3)
                {
                    // The child is read again before UPDATE_NINO runs on the last line of this
                    // method, so the stored enrolment date is still the old one. Moving this read
                    // after that update would make both dates equal and skip the history row.
                    tmpNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
                    if (tmpNinoDto != null)
                    {
                        // A history row needs both the stored and the new enrolment date, so it
                        // is written only when both are set and they differ.
                        if (tmpNinoDto.dFechaInscripcion.HasValue && ninoDto.dFechaInscripcion.HasValue
                            && tmpNinoDto.dFechaInscripcion != ninoDto.dFechaInscripcion)
                        {
                            histDto.sCURPNino = ninoDto.sCURPNino;
                            histDto.dFechaInscripcionAnterior = tmpNinoDto.dFechaInscripcion.Value;
                            histDto.dFechaInscripcionNueva = ninoDto.dFechaInscripcion.Value;
                            histDto.dFechaCambio = DateTime.Now;
                            bValid &= hisInsDao.INSERT_HISTORIAL_FECHA_INSCRIPCION(histDto);
                        }
                    }
                    else
                    {
                        this.AddValidationError("No se pudo obtener el niño");
                        return false;
                    }
                }
                // For any status other than 3, the birth date is set to null on the same child
                // object the constructor received, before it is passed to UPDATE_NINO.
                if (solicitudDto.iCveEstatus != 3)
                {
                    ninoDto.dFechaNacimiento = null;
                }
                // Every save through this command sets the modification number to 1.
                ninoDto.iNumeroModificacion = 1; 
                bValid &= ninoDao.UPDATE_NINO(ninoDto);
            }

            return bValid;
        }


        /// <summary>
        /// Returns true when GET_NINO_EXISTE_EN_SALA returns at least one row for salaNinoDto, and
        /// keeps those rows in listSalaNinoDto.
        /// </summary>
        private Boolean ExisteNinoEnSala()
        {
            Boolean bValido = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            listSalaNinoDto = salaNinoDao.GET_NINO_EXISTE_EN_SALA(salaNinoDto);
            if (listSalaNinoDto.Count > 0)
            {
                bValido = true;
            }
            else
            {
                bValido = false;
            }

            return bValido;
        }

        /// <summary>
        /// Compares the rows counted for the room in the child's enrolment month with the room
        /// capacity raised by 15 percent and rounded up. For example, a capacity of 10 gives a
        /// limit of 12: with 11 counted the new child fits, and with 12 it does not.
        /// </summary>
        private Boolean HayCupoSala(String sala)
        {
            Boolean bValido = false;
            SalaNinoDao salaninoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            SalaNinoDto tmpSalaNinoDto = new SalaNinoDto();
            SalaDto salDto = new SalaDto();

            long ocupados = 0;
            long maxCapacidadSala = 0;
            // The month key is the year followed by a two-digit month, so a January 2024 enrolment
            // date gives "202401". This throws InvalidOperationException when the child has no
            // enrolment date.
            tmpSalaNinoDto.sMesIngreso = ninoDto.dFechaInscripcion.Value.Year.ToString() + ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2, '0');
            tmpSalaNinoDto.sCveNumeroSala = sala;
            ocupados = salaninoDao.COUNT_CAPACIDAD_OCUPADA(tmpSalaNinoDto);

            // Unit and delegation come from Constants, not from the DTOs, so the capacity is read
            // for the configured unit.
            salDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            salDto.sCveDelegacion = Constants.gsCveDelegacion;
            salDto.sCveNumeroSala = sala;

            salDto = salaDao.GET_CAPACIDAD_POR_SALA(salDto);
            maxCapacidadSala = Convert.ToInt64(Math.Ceiling(salDto.iCapacidad * 1.15));
            if ((ocupados + 1) > maxCapacidadSala)
            {
                bValido = false;
            }
            else
            {
                bValido = true;
            }

            return bValido;
        }

        /// <summary>
        /// The employer link's modality code must exist in the modality catalogue. When
        /// GET_MODALIDADA_BY_CVEMODALIDAD returns null, a validation error is added and false is
        /// returned.
        /// </summary>
        private Boolean ValidaSolicitud()
        {
            Boolean bValid = true;
            ModalidadAseguramientoDao modAsegDao = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);
            ModalidadAseguramientoDto modAsegDto = new ModalidadAseguramientoDto();
            modAsegDto.sCveModalidad = empAsegDto.sCveModalidad;

            modAsegDto = modAsegDao.GET_MODALIDADA_BY_CVEMODALIDAD(modAsegDto);
            if (modAsegDto == null)
            {
                AddValidationError("Modalidad inválida, verifique el número de registro patronal");
                bValid = false;
            }
            return bValid;
        }

        /// <summary>
        /// Starts at the application's enrolment month, writes a computed room row for the month,
        /// and moves one month ahead on each pass. The loop ends when the lookup with the
        /// command's own salaNinoDto returns a row, when no room is computed, or once the month
        /// reaches that salaNinoDto's month. Returns the result of the last write, or true when
        /// none was made.
        /// </summary>
        private Boolean ModificaSalaNino()
        {
            Boolean bValid = true;
            DateTime date = DateTime.Now;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            // This local variable hides the salaNinoDto field. Each lookup result and each row to
            // write is held here, while the field stays the lookup key and the end month.
            SalaNinoDto salaNinoDto = new SalaNinoDto();
            String mesIni = "";
            Boolean fin = false;

            // The walk starts from the application's enrolment date. If that date is null, .Value
            // throws before the loop begins.
            date = solicitudDto.dFechaInscripcion.Value;

            while (!fin)
            {
                // The loop month has the form yyyyMM, for example "202403" for March 2024.
                mesIni = date.Year.ToString() + date.Month.ToString().PadLeft(2, '0');
                //Se busca el nino; si no existe se calcula en que sala debe estar el nino hasta que se encuentre
                salaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(this.salaNinoDto);
                if (salaNinoDto == null)
                {
                    InscripcionDto calcSalaDto = new InscripcionDto();
                    List<SalaNinoExtendedDto> listSalasNinoDto = new List<SalaNinoExtendedDto>();
                    calcSalaDto.sCveDelegacion = Constants.gsCveDelegacion;
                    calcSalaDto.sCveNumUnidad = Constants.gsCveNumeroUnidad;
                    calcSalaDto.dFechaNacimiento = ninoDto.dFechaNacimiento.Value;
                    calcSalaDto.dFechaProbableInscripcion = solicitudDto.dFechaInscripcion.Value;

                    // The room is computed from the birth date and the application's enrolment
                    // date, not from the loop month, and the first result is taken. With no
                    // result, nothing is written and the walk ends.
                    listSalasNinoDto = salaNinoDao.SEARCH_CALCULA_SALA_POR_NINO_FECHA(calcSalaDto);
                    if (listSalasNinoDto.Count > 0)
                    {
                        salaNinoDto = new SalaNinoDto();
                        salaNinoDto.sCURPNino = ninoDto.sCURPNino;
                        salaNinoDto.sMesIngreso = mesIni;
                        // Rows written here always get turn "01" and the configured unit and
                        // delegation.
                        salaNinoDto.sCveTurno = "01";
                        salaNinoDto.sCveNumeroSala = listSalasNinoDto[0].sCveNumeroSala;
                        salaNinoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        salaNinoDto.sCveDelegacion = Constants.gsCveDelegacion;
                        salaNinoDto.dFechaRegistro = DateTime.Now;
                        SalaNinoDto tmpsalaNinoDto = new SalaNinoDto();
                        // The lookup by CURP and month decides between updating and inserting, so
                        // the same month is never inserted twice.
                        tmpsalaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);
                        if (tmpsalaNinoDto != null)
                        {
                            bValid = salaNinoDao.UPDATE_SALANINO(salaNinoDto);
                        }
                        else
                        {
                            bValid = salaNinoDao.INSERT_SALANINO(salaNinoDto);
                        }
                    }
                    else
                        fin = true;
                }
                else
                {
                    fin = true;
                }
                // An ordinal comparison is enough because both keys are fixed-width yyyyMM
                // strings. With a start in January 2024 and a field month of "202403", the passes
                // are "202401", "202402" and "202403", and the loop stops after the third.
                if (string.CompareOrdinal(mesIni, this.salaNinoDto.sMesIngreso) >= 0)
                    fin = true;
                date = date.AddMonths(1);
            }
            return bValid;
        }

        private Boolean ModificarCurpHuellas(HDDigitalHuellaExtendedDto dtoHuellas)
        {
            Boolean bValid = true;
            HuellaDigitalDao huellaDao = new HuellaDigitalDao(sqlConnection, sqlTransaction);

            bValid = huellaDao.UPDATE_HUELLA_DIGITAL_CURP(dtoHuellas);
            return bValid;
        }
    }
}
