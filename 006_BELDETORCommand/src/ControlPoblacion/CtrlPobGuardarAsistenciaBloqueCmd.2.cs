/*
 * Saves a batch of attendance records in one transactional command, after checks based on the
 * first record in the list. IsValidInput refuses the batch when BitacoraEnviosDao reports the
 * month of that record's date as closed. PerformOperation then requires that the child exists by
 * CURP and that the date is not after the child's last baja. On weekend dates with fewer than 3
 * entries and exits that day it asks for confirmation. Finally it inserts every record with a new
 * consecutive number, plus an authorized-person row where one is set.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGuardarAsistenciaBloqueCmd : AbstractCmd
    {
        List<AsistenciaExtendedDto> listAsistenciaDto;
        AsistenciaExtendedDto asistenciaDto;
        /// <summary>
        /// Set from the constructor. When true, the low-count weekend check below is skipped.
        /// </summary>
        private bool asistenciaFinSemana = false;
        private bool necesitaConfirmar = false;

        public CtrlPobGuardarAsistenciaBloqueCmd(List<AsistenciaExtendedDto> lisDto, bool asistecia)
        {
            this.listAsistenciaDto = lisDto;
            this.asistenciaFinSemana = asistecia;
            // With an empty list asistenciaDto stays null, and IsValidInput and GetArgumentString
            // allow for that.
            if (lisDto.Count > 0)
            {
                asistenciaDto = lisDto[0];
            }
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobGuardarAsistenciaBloqueCmd";
        }
        protected override string GetArgumentString()
        {
            return this.asistenciaDto == null ? string.Empty : this.asistenciaDto.ToString();
        }
        protected override bool IsTransactional()
        {
            return true;
        }
        protected override bool IsValidInput()
        {

            bool respuesta = true;
            if (asistenciaDto == null)
            {
                return respuesta;
            }
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();
            // The month key is the four-digit year followed by the month padded to two digits, so
            // month 3 adds "03".
            bitacoraEnviosDto.sMesInfo = asistenciaDto.dFecha.Value.Year.ToString() + asistenciaDto.dFecha.Value.Month.ToString().PadLeft(2, '0');
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto))
            {
                this.AddValidationError("El mes se encuentra cerrado.");
                respuesta = false;
            }
            return respuesta;
        }

        protected override bool PerformOperation()
        {

            bool respuesta = true;
            // An empty list skips every check and write and returns true.
            if (listAsistenciaDto.Count > 0)
            {
                NinoDao niDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
                NinoDto niDto = new NinoDto();
                niDto.sCURPNino = this.asistenciaDto.sCURPNino;
                // The lookup result replaces niDto. A null means no child has that CURP, and the
                // run ends with a generic error.
                niDto = niDao.GET_NINO_BY_CURP(niDto);
                if (niDto != null)
                {
                    BajasDao bajaDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
                    BajaDto bajaResult = new BajaDto();
                    bajaResult.sCURPNino = this.asistenciaDto.sCURPNino;
                    // Passes the child's inscription date in dFechaBaja as the second search value
                    // for GET_ULTIMA_BAJA.
                    bajaResult.dFechaBaja = niDto.dFechaInscripcion.Value;
                    bajaResult = bajaDao.GET_ULTIMA_BAJA(bajaResult);
                    if (bajaResult != null)
                    {
                        // Only the first record's date is compared. A date equal to the baja date
                        // still passes, because the test is strictly greater.
                        if (this.asistenciaDto.dFecha > bajaResult.dFechaBaja)
                        {
                            this.AddValidationError("No se puede registrar la asistencia debido a que el niño tiene una baja registrada en una fecha anterior.");
                            respuesta = false;
                        }
                    }
                }
                else
                {
                    this.AddValidationError("Eror al registrar la asistencia. Intente de nuevo.");
                    respuesta = false;
                }
                 if (respuesta)
                {
                    // The weekend test looks only at the first record's date; the other records'
                    // dates are not checked.
                    if (this.asistenciaDto.dFecha.Value.DayOfWeek == DayOfWeek.Saturday || this.asistenciaDto.dFecha.Value.DayOfWeek == DayOfWeek.Sunday  )
                    {
                        AsistenciaDao asiDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
                        AsistenciaDto asiDto = new AsistenciaDto();
                        long asistencias = 0;
                        // Counts the entries and exits on the attendance date, without its time.
                        asiDto.dFecha = this.asistenciaDto.dFecha.Value.Date;
                        asistencias = asiDao.GET_TOTAL_ENTRADAS_SALIDAS(asiDto);
                        // With fewer than 3 that day and no prior confirmation, the batch is held
                        // back. necesitaConfirmar tells the caller to ask and resend with
                        // asistecia true.
                        if (asistencias < 3 && asistenciaFinSemana == false)
                        {
                            this.necesitaConfirmar = true;
                            respuesta = false;
                        }
                    }
                }
                if (respuesta)
                {
                    // Each record is assigned to asistenciaDto in turn, so after the loop that
                    // field refers to the last record processed.
                    for (int items = 0; items < listAsistenciaDto.Count; items++)
                    {
                        this.asistenciaDto = this.listAsistenciaDto[items];
                        AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
                        // The new number is cast to int for iConsecutivo, and the
                        // authorized-person row below reuses it to link to this record.
                        long resutadoConsecutivo = asistenciaDao.CREATE_OIDCLAVE_ASISTENCIA(this.asistenciaDto);
                        this.asistenciaDto.iConsecutivo = (int)resutadoConsecutivo;
                        string hora = this.asistenciaDto.sHora;
                        if (asistenciaDao.INSERT_ASISTENCIA_BLOQUE(this.asistenciaDto))
                        {
                            // Only a non-empty sCvePersonaAutorizada gets a second row, linked by
                            // the month, date, consecutive number and CURP copied below.
                            if (this.asistenciaDto.sCvePersonaAutorizada != "")
                            {
                                AsistenciaPersonaAutDao personaDao = new AsistenciaPersonaAutDao(this.sqlConnection, this.sqlTransaction);
                                AsistenciaPersonaAutDto personaDto = new AsistenciaPersonaAutDto();
                                // StartNullDto runs before the fields are copied, so any field not
                                // set below keeps the value it leaves.
                                personaDto.StartNullDto();
                                personaDto.sMesIngreso = this.asistenciaDto.sMesIngreso;
                                personaDto.dFecha = this.asistenciaDto.dFecha;
                                personaDto.iConsecutivo = this.asistenciaDto.iConsecutivo;
                                personaDto.sCURPNino = this.asistenciaDto.sCURPNino;
                                personaDto.sCvePersonaAutorizada = this.asistenciaDto.sCvePersonaAutorizada;
                                // A failure here sets respuesta false and stops the batch.
                                respuesta = personaDao.INSERT_ASISTENCIA_AUTORIZADOS(personaDto);
                                if (!respuesta)
                                {
                                    break;
                                }

                            }
                            else
                            {
                                respuesta = true;
                            }
                        }
                        else
                        {
                            // A failed insert stops at this record, and the command returns false.
                            respuesta = false;
                            break;
                        }

                    }
                }

            }
            return respuesta;
        }
        /// <summary>
        /// Read after a false result: true means only the weekend confirmation was missing, and no
        /// validation error was added in that case.
        /// </summary>
        public bool GetNecesitaConfirm()
        {
            return this.necesitaConfirmar;
        }


    }
}
