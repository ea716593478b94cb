/*
 * Saves changes to an existing enrollment: the request, the insured person, the employer link and
 * the child. Depending on the request status and a flag, it also saves the child's room
 * assignments and an enrollment-date history record. PerformOperation first checks the employer's
 * modality through ValidaSolicitud, then requires that the stored child with this CURP belongs to
 * the same NSS before writing anything. For requests marked PorCorregir, ModificaSalaNino fills
 * monthly room assignments from the request's enrollment date forward, and the stored enrollment
 * date is compared with the new one to log a change. Each write assigns bRes instead of combining
 * it, so when every step runs, the returned flag is the result of the final UPDATE_NINO.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAceptarModificarCmd : AbstractCmd
    {
        public delegate void Alert(string sMensaje);
        public event Alert Alerta;

        SolicitudDto solicitudDto = new SolicitudDto();
        AseguradoDto aseguradoDto = new AseguradoDto();
        EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        NinoExtendedInscripcionDto ninoDto = new NinoExtendedInscripcionDto();
        List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();

        /// <summary>
        /// The caller's DTOs are kept by reference. PerformOperation sets iNumeroModificacion, and
        /// outside PorCorregir clears dFechaInscripcion, on the child object it was given.
        /// </summary>
        public InscripcionAceptarModificarCmd(SolicitudDto solDto, AseguradoDto asegDto, EmpresaAseguradoDto empAseguradoDto,
            SalaNinoDto salNinDto, NinoExtendedInscripcionDto ninDto)
        {
            this.solicitudDto = solDto;
            this.aseguradoDto = asegDto;
            this.empAsegDto = empAseguradoDto;
            this.salaNinoDto = salNinDto;
            this.ninoDto = ninDto;

            bIsEncrypted = true; //Data is sensitive and needs to be Encrypted
        }

        protected override String GetName() { return "InscripcionAceptarModificarCmd"; }

        protected override String GetArgumentString() { return ""; }

        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// No input check happens here; the modality check and the NSS consistency check both run
        /// inside PerformOperation.
        /// </summary>
        protected override bool IsValidInput()
        {
            bool isValid = true;

            return isValid;
        }

        private void EnviaAlertaPresentacion(string sMensaje)
        {
            if (Alerta != null)
            {
                Alerta(sMensaje);
            }

        }

        protected override bool PerformOperation()
        {            
            bool bRes = false;            
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);            
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);            
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            HistorialFechaInscripcionDao historialFechaInsDao = new HistorialFechaInscripcionDao(sqlConnection, sqlTransaction);

            AseguradoDto validaAseguradoDto = new AseguradoDto();
            NinoDto validaNinoDto = new NinoDto();
            EmpresaAseguradoDto validaEmpAsegDto = new EmpresaAseguradoDto();
            HistorialFechaInscripcionDto historialFechaInscripcionDto = new HistorialFechaInscripcionDto();

            // A failed modality check leaves bRes false and skips every write.
            if (bRes = ValidaSolicitud())
            {
                validaNinoDto = ninoDao.GET_NINO_BY_CURP(this.ninoDto);

                if (validaNinoDto != null)
                {
                    // A stored child whose NSS differs from the insured person in this request
                    // stops the operation before any update. The error asks the user to close the
                    // windows and try again.
                    if (validaNinoDto.sNSS != this.aseguradoDto.sNSS)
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

                // Both of these results are overwritten by the employer step below, so a false
                // here does not reach the return value.
                bRes = solicitudDao.UPDATE_SOLICITUD(this.solicitudDto);
                bRes = aseguradoDao.UPDATE_ASEGURADO(this.aseguradoDto);

                validaEmpAsegDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(this.empAsegDto);

                if (validaEmpAsegDto != null)
                {
                    bRes = empresaAseguradoDao.UPDATE_EMPRESA_ASEGURADO(this.empAsegDto);
                } else 
                {
                    bRes = empresaAseguradoDao.INSERT_EMPRESA_ASEGURADO(this.empAsegDto); 
                }


                // Room assignments are rebuilt month by month only for requests marked
                // PorCorregir, and this happens before the caller's room assignment and the child
                // are written.
                if (this.solicitudDto.iCveEstatus == (int)Constants.EstadoSolicitudInscripcion.PorCorregir)
                {
                    ModificaSalaNino();
                }
                
                // The flag on the child DTO decides whether the caller's room assignment is
                // written as given.
                if (ninoDto.bEnableCboSalaInicial)
                {
                    bRes = salaNinoDao.UPDATE_SALANINO(salaNinoDto);
                }
                    

                if (this.solicitudDto.iCveEstatus == (int)Constants.EstadoSolicitudInscripcion.PorCorregir)
                {
                    // The child is read again here, before UPDATE_NINO at the end. At this point
                    // dFechaInscripcion still holds the stored date, which the history record
                    // needs as its previous value.
                    validaNinoDto = ninoDao.GET_NINO_BY_CURP(this.ninoDto);


                    if (validaNinoDto != null)
                    {
                        // .Value throws InvalidOperationException if the stored child has no
                        // enrollment date.
                        DateTime fechaInscripcionAnt = validaNinoDto.dFechaInscripcion.Value;

                        // The new date is nullable, so this is a lifted comparison. Equal dates
                        // write no history, and any difference, including a null new date, builds
                        // a history record.
                        if (fechaInscripcionAnt != this.ninoDto.dFechaInscripcion)
                        {
                            historialFechaInscripcionDto.sCURPNino = this.ninoDto.sCURPNino;
                            historialFechaInscripcionDto.dFechaInscripcionAnterior = fechaInscripcionAnt;
                            historialFechaInscripcionDto.dFechaInscripcionNueva = this.ninoDto.dFechaInscripcion.Value;
                            // DateTime.Now stamps the change in the local time of the machine
                            // running the command.
                            historialFechaInscripcionDto.dFechaCambio = DateTime.Now;

                            bRes = historialFechaInsDao.INSERT_HISTORIAL_FECHA_INSCRIPCION(historialFechaInscripcionDto);
                        }
                    }
                    else
                    {
                        AddValidationError("No se pudo obtener el niño");
                        return false;
                    }

                }
                // Outside PorCorregir the enrollment date is nulled before the update, so this
                // update does not carry a new enrollment date.
                if (this.solicitudDto.iCveEstatus != (int)Constants.EstadoSolicitudInscripcion.PorCorregir)
                {
                    this.ninoDto.dFechaInscripcion = null;
                }

                // iNumeroModificacion is set to 1 on every modification rather than incremented.
                this.ninoDto.iNumeroModificacion = 1;
                bRes = ninoDao.UPDATE_NINO(this.ninoDto);
            }
            return bRes;
        }

        /// <summary>
        /// Returns true when GET_NINO_EXISTE_EN_SALA yields at least one row for salaNinoDto, and
        /// keeps that list in listSalaNinoDto.
        /// </summary>
        private Boolean ExisteNinoEnSala() 
        {
            bool bRes = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            listSalaNinoDto = salaNinoDao.GET_NINO_EXISTE_EN_SALA(this.salaNinoDto);
            if (listSalaNinoDto.Count > 0)
            {
                bRes = true;
            }
            else
            {
                bRes = false;
            }

            return bRes;
        }

        /// <summary>
        /// Compares the occupied places in a room for the child's enrollment month with the room
        /// capacity plus a 15% margin, rounded up.
        /// </summary>
        private Boolean HayCupoSala(String sala)
        {
            Boolean bRes = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaNinoDto sala_ninoDto = new SalaNinoDto();
            SalaDto salaDto = new SalaDto();
            Int64 resultadoConsulta = 0;
            Int64 disponibilidadSala = 0;

            // The month key is the four-digit year followed by the zero-padded month, so month 3
            // contributes "03". dFechaInscripcion.Value throws if the child has no enrollment
            // date.
            sala_ninoDto.sMesIngreso = ninoDto.dFechaInscripcion.Value.Year.ToString() + ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2, '0');
            sala_ninoDto.sCveNumeroSala = sala;
            resultadoConsulta = salaNinoDao.COUNT_CAPACIDAD_OCUPADA(sala_ninoDto);
            
            salaDto.sCveNumeroUnidad = BELDETOR.Framework.Util.Constants.gsCveNumeroUnidad;
            salaDto.sCveDelegacion = BELDETOR.Framework.Util.Constants.gsCveDelegacion;
            salaDto.sCveNumeroSala = sala;
            salaDto = salaDao.GET_CAPACIDAD_POR_SALA(salaDto);
            // A capacity of 20 gives 20 × 1.15 = 23. A capacity of 10 gives 11.5, which is rounded
            // up to 12.
            disponibilidadSala = Convert.ToInt64(Math.Ceiling(salaDto.iCapacidad * 1.15));

            // There is room when one more child still fits. With a limit of 23, an occupied count
            // of 22 returns true and a count of 23 returns false.
            if (!((resultadoConsulta + 1) > disponibilidadSala))
            {
                bRes = true;
            }

            return bRes;
        }

        /// <summary>
        /// Only the modality is checked here; the child and NSS checks happen in PerformOperation.
        /// </summary>
        private Boolean ValidaSolicitud()
        {
            Boolean bRes = true;
            
            ModalidadAseguramientoDao modalidadDao = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);
            ModalidadAseguramientoDto modDto = new ModalidadAseguramientoDto();

            modDto.sCveModalidad = empAsegDto.sCveModalidad;
            modDto = modalidadDao.GET_MODALIDADA_BY_CVEMODALIDAD(modDto);
            if (modDto == null)
            {
                AddValidationError("Modalidad inválida, verifique el número de registro patronal");
                bRes = false;
            }

            return bRes;
        }

        /// <summary>
        /// Walks month by month from the request's enrollment date, creating or updating a room
        /// assignment for each month until the lookup returns an existing assignment or the month
        /// is past the current one.
        /// </summary>
        private Boolean ModificaSalaNino() 
        {
            Boolean bRes = true;

            // The initial value is replaced by the request's enrollment date, and .Value throws if
            // the request has none.
            DateTime dFechaIngreso = System.DateTime.Now;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaNinoDto sala_ninoDto = new SalaNinoDto();
            String mesIngreso = "";
            Boolean existeSol = false;

            dFechaIngreso = solicitudDto.dFechaInscripcion.Value;
            // The loop ends when GET_SALA_BY_CURP_MESING returns non-null or the month is past the
            // current one.
            while (!existeSol)
            {
                // Builds the same four-digit-year plus two-digit-month key that the room
                // assignments are stored under.
                mesIngreso = dFechaIngreso.Year.ToString() + dFechaIngreso.Month.ToString().PadLeft(2, '0');                
                SalaNinoDto buscaSalaNinoDto = new SalaNinoDto();
                buscaSalaNinoDto.sCURPNino = ninoDto.sCURPNino;
                buscaSalaNinoDto.sMesIngreso = mesIngreso;
                sala_ninoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(buscaSalaNinoDto);

                if (sala_ninoDto == null)
                {
                    InscripcionDto inscripcionDto = new InscripcionDto();
                    List<SalaNinoExtendedDto> salaCalculada = new List<SalaNinoExtendedDto>();
                    inscripcionDto.sCveDelegacion = Constants.gsCveDelegacion;
                    inscripcionDto.sCveNumUnidad = Constants.gsCveNumeroUnidad;
                    inscripcionDto.dFechaNacimiento = ninoDto.dFechaNacimiento.Value;
                    // The calculation receives the request's enrollment date, not the month being
                    // visited, so every pass queries with the same inputs.
                    inscripcionDto.dFechaProbableInscripcion = solicitudDto.dFechaInscripcion.Value;
                    salaCalculada = salaNinoDao.SEARCH_CALCULA_SALA_POR_NINO_FECHA(inscripcionDto);

                    // When no room is calculated, the month gets no assignment and the loop moves
                    // on to the next month.
                    if (salaCalculada.Count > 0)
                    {
                        sala_ninoDto = new SalaNinoDto();
                        sala_ninoDto.sCURPNino = ninoDto.sCURPNino;
                        sala_ninoDto.sMesIngreso = mesIngreso;
                        sala_ninoDto.sCveTurno = "01";
                        sala_ninoDto.sCveNumeroSala = salaCalculada[0].sCveNumeroSala;
                        sala_ninoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        sala_ninoDto.sCveDelegacion = Constants.gsCveDelegacion;
                        sala_ninoDto.dFechaRegistro = System.DateTime.Now;

                        SalaNinoDto validaSalaninoDto = new SalaNinoDto();
                        // The same CURP and month are looked up again just before writing; a hit
                        // is updated and a miss is inserted.
                        validaSalaninoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(sala_ninoDto);
                        if (validaSalaninoDto != null)
                        {
                            // bRes holds only the latest write, so the return reports the last
                            // month written. It stays true if no month was written.
                            bRes = salaNinoDao.UPDATE_SALANINO(sala_ninoDto);
                        }
                        else
                        {
                            bRes = salaNinoDao.INSERT_SALANINO(sala_ninoDto);
                        }
                    }
                } else 
                {
                    existeSol = true;
                }
                dFechaIngreso = dFechaIngreso.AddMonths(1);
                // Comparing the first day of the next month with now includes the current month. A
                // request dated two months back visits that month, the following one and the
                // current one, then stops. A future date visits only its own month.
                if (new DateTime(dFechaIngreso.Year, dFechaIngreso.Month, 1) > System.DateTime.Now)
                {
                    existeSol = true;
                }
            }

            return bRes;
        }
    }
}
