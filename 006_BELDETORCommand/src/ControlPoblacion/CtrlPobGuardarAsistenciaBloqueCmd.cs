/*
 * Saves a batch of attendance records inside a transaction after checking that the month is open,
 * the child exists, the child has no earlier withdrawal, and weekend entries are confirmed. All
 * checks read the first record of the list, so they apply to that record's child and date only.
 * Each record then gets a new consecutive key and is inserted; when it names an authorized person
 * that link is inserted too, and the first failed insert stops the loop. A weekend run may end by
 * asking the caller to confirm and run again.
 */
using System.Collections.Generic;
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGuardarAsistenciaBloqueCmd : AbstractCmd
    {
        private List<AsistenciaExtendedDto> listAsistenciaDto;
        /// <summary>
        /// Set to the first record by the constructor and read by every check; the save loop later
        /// reassigns it to each record in turn.
        /// </summary>
        private AsistenciaExtendedDto asistenciaDto;

        /// <summary>
        /// The caller's confirmation that a weekend attendance is allowed; when true, the
        /// low-movement check does not block the save.
        /// </summary>
        private bool asistenciaFinSemana = false;
        /// <summary>
        /// Set only when a weekend date is refused for lack of confirmation.
        /// </summary>
        private bool necesitaConfirmar = false;

        public CtrlPobGuardarAsistenciaBloqueCmd(List<AsistenciaExtendedDto> lisDto, bool asistecia)
        {
            this.listAsistenciaDto = lisDto;
            this.asistenciaFinSemana = asistecia;
            // An empty list leaves asistenciaDto null, which IsValidInput accepts and
            // PerformOperation skips entirely.
            if (lisDto.Count > 0)
            {
                this.asistenciaDto = lisDto[0];
            }


            //Sets it to encrypt mode
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobGuardarAsistenciaBloqueCmd";
        }


        protected override string GetArgumentString()
        {
            return this.asistenciaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }
        protected override bool IsValidInput()
        {
            bool bIsValid = true;
            // Nothing to check without a first record.
            if (this.asistenciaDto == null)
            {
                return bIsValid;
            }

            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto dto = new BitacoraEnviosDto();
            // The month key is the year followed by the two-digit month, so month 3 becomes "03"
            // and a four-digit year gives six characters.
            dto.sMesInfo = this.asistenciaDto.dFecha.Value.Year.ToString() + this.asistenciaDto.dFecha.Value.Month.ToString().PadLeft(2, '0');
            // A true result means the month is closed, which blocks the whole batch.
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(dto))
            {
                this.AddValidationError("El mes se encuentra cerrado.");
                bIsValid = false;
            }

            return bIsValid;
        }

        protected override bool PerformOperation()
        {
            bool bIsSuccessful = true;
            if (this.listAsistenciaDto.Count > 0)
            {

                //busca el niño
                NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
                NinoDto ninoDto = new NinoDto();
                ninoDto.sCURPNino = this.asistenciaDto.sCURPNino;
                // A null result means no child has that CURP; the command then fails with a
                // generic message.
                ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

                if (ninoDto != null)
                {//encontró al niño, verifica que no exista una baja anterior
                    BajasDao bajaDao = new BajasDao(sqlConnection, sqlTransaction);
                    BajaDto bajaDto = new BajaDto();
                    bajaDto.sCURPNino = this.asistenciaDto.sCURPNino;
                    // The latest withdrawal is looked up starting from the child's enrollment
                    // date.
                    bajaDto.dFechaBaja = ninoDto.dFechaInscripcion.Value;
                    bajaDto = bajaDao.GET_ULTIMA_BAJA(bajaDto);

                    if (bajaDto != null)
                    {
                        // Only an attendance date strictly after the last withdrawal is refused; a
                        // record at the same moment passes.
                        if (this.asistenciaDto.dFecha > bajaDto.dFechaBaja)
                        {
                            this.AddValidationError("No se puede registrar la asistencia debido a que el niño tiene una baja registrada en una fecha anterior.");
                            bIsSuccessful = false;
                        }
                    }

                }
                else
                {//no encontró al niño
                    this.AddValidationError("Eror al registrar la asistencia. Intente de nuevo.");
                    bIsSuccessful = false;
                }


                if (bIsSuccessful)
                {
                    // Weekday dates skip the movement count entirely.
                    if (this.asistenciaDto.dFecha.Value.DayOfWeek == DayOfWeek.Saturday
                    || this.asistenciaDto.dFecha.Value.DayOfWeek == DayOfWeek.Sunday)
                    {//es fin de semana
                        AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
                        AsistenciaDto asDto = new AsistenciaDto();

                        // Counts the entries and exits on the attendance date, without its time
                        // of day.
                        long asistenciaTotales = 0;
                        //obtiene las asistencia en el sistema
                        asDto.dFecha = this.asistenciaDto.dFecha.Value.Date;
                        asistenciaTotales = asistenciaDao.GET_TOTAL_ENTRADAS_SALIDAS(asDto);
                        // Fewer than three movements that day and no prior confirmation means
                        // returning false without saving. The caller reads GetNecesitaConfirm and
                        // runs again with the flag set.
                        if (asistenciaTotales < 3 && !this.asistenciaFinSemana)
                        {//indica al formulario que debe preguntar al usuario si la asistencia es en domingo o un dia festivo
                            this.necesitaConfirmar = true;
                            bIsSuccessful = false;
                        }
                    }
                }

                if (bIsSuccessful)
                {
                    for (int i = 0; i < listAsistenciaDto.Count; i++)
                    {
                        // Reassigns the shared field, so after the loop it refers to the last
                        // record processed.
                        asistenciaDto = listAsistenciaDto[i];

                        AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
                        // The new key is written into the record before the insert and reused for
                        // the authorized-person row.
                        long clave = asistenciaDao.CREATE_OIDCLAVE_ASISTENCIA(asistenciaDto);
                        asistenciaDto.iConsecutivo = (int)clave;
                        string horaAsis = asistenciaDto.sHora;
                        bool correcto = asistenciaDao.INSERT_ASISTENCIA_BLOQUE(asistenciaDto);
                        if (correcto)
                        {
                           // Any key other than the empty string leads to the extra insert linking
                           // the record to that person.
                           if (asistenciaDto.sCvePersonaAutorizada != "")
                           {
                                //Debe guardar quien sera el responsable
                                AsistenciaPersonaAutDao asistenciaPersonaAutDao = new AsistenciaPersonaAutDao(sqlConnection, sqlTransaction);
                                AsistenciaPersonaAutDto personaAutDto = new AsistenciaPersonaAutDto();
                                personaAutDto.StartNullDto();
                                personaAutDto.sMesIngreso = asistenciaDto.sMesIngreso;
                                personaAutDto.dFecha = asistenciaDto.dFecha;
                                personaAutDto.iConsecutivo = asistenciaDto.iConsecutivo;
                                personaAutDto.sCURPNino = asistenciaDto.sCURPNino;
                                personaAutDto.sCvePersonaAutorizada = asistenciaDto.sCvePersonaAutorizada;
                                // A failed link insert also ends the loop, leaving later records
                                // unsaved by this run.
                                bIsSuccessful = asistenciaPersonaAutDao.INSERT_ASISTENCIA_AUTORIZADOS(personaAutDto);
                                if (!bIsSuccessful)
                                {
                                    break;
                                }
                           }
                           else
                           {
                               bIsSuccessful = true;
                           }
                        }
                        else
                        {
                            // Stops at the first failed insert; records after it are not
                            // attempted.
                            bIsSuccessful = false;
                            break;
                        }

                    }
                }
            }

            // True for an empty list, since nothing is checked or saved.
            return bIsSuccessful;

        }

        /// <summary>
        /// Lets the caller tell a weekend confirmation request apart from a validation failure
        /// after a false result.
        /// </summary>
        public bool GetNecesitaConfirm()
        {
            return necesitaConfirmar;
        }
    }
}
