/*
 * Registers a new staff member, with their academic, complementary, professional-experience and
 * language records, in one transactional command. Input validation asks PersonalDao whether the
 * CURP or NSS is already on file, and rejects the request with whatever message comes back. The
 * operation inserts the member, then an entry record for the current month and year, then an
 * optional room assignment. It stops with an error if either of the first two inserts fails. Each
 * of the four detail lists is then applied row by row according to its iAccionRegistro code, and
 * every row's outcome is folded into one boolean result.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalAceptarAgregarCmd : AbstractCmd
    {
        // Event delegate with arguments
        public delegate void Alert(string sMensaje);
        // The event itself
        public event Alert Alerta;

        /// <summary>
        /// These initialisers create empty objects, but the constructor overwrites all five fields
        /// with the caller's references. A null argument therefore leaves its field null.
        /// </summary>
        private PersonalDto personalDto = new PersonalDto();
        private List<PersonalDatosAcademicosExtendedDto> listPersonalDatosAcademicosDto = new List<PersonalDatosAcademicosExtendedDto>();
        private List<PersonalDatosComplementariosExtendedDto> listPersonalDatosComplementariosDto = new List<PersonalDatosComplementariosExtendedDto>();
        private List<PersonalExperienciaProfesionalExtendedDto> listPersonalExperienciaProfesionalDto = new List<PersonalExperienciaProfesionalExtendedDto>();
        private List<PersonalIdiomasExtendedDto> listPersonalIdiomasDto = new List<PersonalIdiomasExtendedDto>();
        
        public PersonalAceptarAgregarCmd(PersonalDto personalDto, 
                                        List<PersonalDatosAcademicosExtendedDto> listPersonalDatosAcademicosDto, 
                                        List<PersonalDatosComplementariosExtendedDto> listPersonalDatosComplementariosDto, 
                                        List<PersonalExperienciaProfesionalExtendedDto> listPersonalExperienciaProfesionalDto, 
                                        List<PersonalIdiomasExtendedDto> listPersonalIdiomasDto)
        {
            this.personalDto = personalDto;
            this.listPersonalDatosAcademicosDto = listPersonalDatosAcademicosDto;
            this.listPersonalDatosComplementariosDto = listPersonalDatosComplementariosDto;
            this.listPersonalExperienciaProfesionalDto = listPersonalExperienciaProfesionalDto;
            this.listPersonalIdiomasDto = listPersonalIdiomasDto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalAceptarAgregarCmd";
        }

        protected override string GetArgumentString()
        {
            return personalDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Builds a separate lookup DTO that carries only the CURP and NSS. No other field of the
        /// request reaches the duplicate check.
        /// </summary>
        protected override bool IsValidInput()
        {
            bool bResultado = true;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            PersonalDto personalDto_ = new PersonalDto();

            // A null or empty NSS is sent as "-", so the query always receives a non-empty NSS
            // value.
            personalDto_.sNss = String.IsNullOrEmpty(personalDto.sNss) ? "-" : personalDto.sNss;
            personalDto_.sCurp = personalDto.sCurp;

            string sMensaje = personalDao.GET_EXISTECURPNSS(personalDto_);

            //Si no retorna cadena vacía incluye el indicador de error
            if (!String.IsNullOrEmpty(sMensaje))
            {
                this.AddValidationError(sMensaje);
                bResultado = false;
            }

            return bResultado;
        }

        /// <summary>
        /// The order is fixed. The folio is taken from CREATE_OID before any insert, and the member
        /// row goes in before the entry row. If either of those two inserts fails, "No fue posible
        /// registrar al personal." is added and the method returns false at once, so no detail list
        /// is touched.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);

            PersonalIngresoDao personalIngresoDao = new PersonalIngresoDao(sqlConnection, sqlTransaction);
            PersonalSalaDao personalSalaDao = new PersonalSalaDao(sqlConnection, sqlTransaction);

            PersonalIngresoDto personalIngresoDto = new PersonalIngresoDto();
            PersonalSalaDto personalSalaDto = new PersonalSalaDto();

            //Se crean datos para ingreso
            personalIngresoDto.sCurp = personalDto.sCurp;
            personalIngresoDto.sMes = DateTime.Now.Month.ToString ("0#");
            personalIngresoDto.sAnio = DateTime.Now.Year.ToString ();
            // Convert.ToInt16 throws OverflowException if the generated folio falls outside the
            // Int16 range.
            personalIngresoDto.siFolio = Convert.ToInt16(personalIngresoDao.CREATE_OID(personalIngresoDto));

            if (personalDao.INSERT_PERSONAL(personalDto))
            {
                if (personalIngresoDao.INSERT_PERSONAL_INGRESO(personalIngresoDto))
                {
                    // Without a room key the assignment is skipped and bResultado enters the
                    // detail phase as true. A failed room insert sets it false with no message,
                    // yet the detail lists below are still processed.
                    if (!String.IsNullOrEmpty(personalDto.sCveNumeroSala))
                    {
                        personalSalaDto.sCurp = personalDto.sCurp;
                        personalSalaDto.sCveNumeroSala = personalDto.sCveNumeroSala;
                        // The short-date round trip strips the time, so the assignment starts at
                        // midnight today.
                        personalSalaDto.dFechaIncio = Convert.ToDateTime(DateTime.Now.ToShortDateString());
                        bResultado = personalSalaDao.INSERT_PERSONAL_SALA(personalSalaDto);
                    }
                    else
                    {
                        bResultado = true;
                    }
                }
                else
                { 
                    this.AddValidationError("No fue posible registrar al personal.");
                    return false;
                }
            }
            else
            { 
                this.AddValidationError("No fue posible registrar al personal.");
                return false;
            }

            #region Escuela
            // All four regions follow one pattern. Code 1 inserts the row and code 2 deletes it.
            // Code 3 updates the row if GET finds it and inserts it otherwise. Any other code is
            // skipped. Results are combined with &=, so one false makes the command fail while
            // later rows still execute: results true, false, true leave bResultado false after all
            // three calls.
            PersonalDatosAcademicosDao personalDatosAcademicosDao = new PersonalDatosAcademicosDao(sqlConnection, sqlTransaction);
            // A null list makes foreach throw NullReferenceException; an empty list does nothing.
            foreach (PersonalDatosAcademicosExtendedDto personalDatosAcademicosDto in listPersonalDatosAcademicosDto)
            {
                if (personalDatosAcademicosDto.iAccionRegistro == 1) //Alta
                {
                    bResultado &= personalDatosAcademicosDao.INSERT_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                }
                else if (personalDatosAcademicosDto.iAccionRegistro == 2) //Baja
                {
                    bResultado &= personalDatosAcademicosDao.DELETE_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                }
                else if (personalDatosAcademicosDto.iAccionRegistro == 3) //Cambio
                {
                    // The new instance is replaced at once by the GET result, so only that
                    // result's null check chooses between update and insert.
                    PersonalDatosAcademicosDto personalDatosAcademicosDto_ = new PersonalDatosAcademicosDto();
                    personalDatosAcademicosDto_ = personalDatosAcademicosDao.GET_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                    if (personalDatosAcademicosDto_ != null)
                    {
                        bResultado &= personalDatosAcademicosDao.UPDATE_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                    }
                    else
                    {
                        bResultado &= personalDatosAcademicosDao.INSERT_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                    }
                }
            }
            #endregion Escuela

            #region Datos Complementarios
            // The complementary-data rows use the same action codes, the same update-or-insert
            // choice for code 3 and the same &= folding as the academic rows.
            PersonalDatosComplementariosDao personalDatosComplementariosDao = new PersonalDatosComplementariosDao(sqlConnection, sqlTransaction);
            foreach (PersonalDatosComplementariosExtendedDto personalDatosComplementariosDto in listPersonalDatosComplementariosDto)
            {
                if (personalDatosComplementariosDto.iAccionRegistro == 1) //Alta
                {
                    bResultado &= personalDatosComplementariosDao.INSERT_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                }
                else if (personalDatosComplementariosDto.iAccionRegistro == 2) //Baja
                {
                    bResultado &= personalDatosComplementariosDao.DELETE_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                }
                else if (personalDatosComplementariosDto.iAccionRegistro == 3) //Cambio
                {
                    PersonalDatosComplementariosExtendedDto personalDatosComplementariosDto_ = new PersonalDatosComplementariosExtendedDto();
                    personalDatosComplementariosDto_ = personalDatosComplementariosDao.GET_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                    if (personalDatosComplementariosDto_ != null)
                    {
                        bResultado &= personalDatosComplementariosDao.UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                    }
                    else
                    {
                       bResultado &= personalDatosComplementariosDao.INSERT_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                    }
                }
            }
            #endregion Datos Complementarios

            #region Experiencia
            // The professional-experience rows follow the same action codes and folding. A null
            // list throws here as well.
            PersonalExperienciaProfesionalDao personalExperienciaProfesionalDao = new PersonalExperienciaProfesionalDao(sqlConnection, sqlTransaction);
            foreach (PersonalExperienciaProfesionalExtendedDto personalExperienciaProfesionalDto in listPersonalExperienciaProfesionalDto)
            {
                if (personalExperienciaProfesionalDto.iAccionRegistro == 1) //Alta
                {
                    bResultado &= personalExperienciaProfesionalDao.INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                }
                else if (personalExperienciaProfesionalDto.iAccionRegistro == 2) //Baja
                {
                    bResultado &= personalExperienciaProfesionalDao.DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                }
                else if (personalExperienciaProfesionalDto.iAccionRegistro == 3) //Cambio
                {
                    PersonalExperienciaProfesionalExtendedDto personalExperienciaProfesionalDto_ = new PersonalExperienciaProfesionalExtendedDto();
                    personalExperienciaProfesionalDto_ = personalExperienciaProfesionalDao.GET_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                    if (personalExperienciaProfesionalDto_ != null)
                    {
                        bResultado &= personalExperienciaProfesionalDao.UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                    }
                    else
                    {
                        bResultado &= personalExperienciaProfesionalDao.INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                    }
                }
            }
            #endregion Experiencia

            #region Idiomas
            // The language rows follow the same action codes and folding, and they are the last
            // list processed before the result is returned.
            PersonalIdiomasDao personalIdiomasDao = new PersonalIdiomasDao(sqlConnection, sqlTransaction);
            foreach (PersonalIdiomasExtendedDto personalIdiomasDto in listPersonalIdiomasDto)
            {
                if (personalIdiomasDto.iAccionRegistro == 1) //Alta
                {
                    bResultado &= personalIdiomasDao.INSERT_PERSONAL_IDIOMAS(personalIdiomasDto);
                }
                else if (personalIdiomasDto.iAccionRegistro == 2) //Baja
                {
                    bResultado &= personalIdiomasDao.DELETE_PERSONAL_IDIOMAS(personalIdiomasDto);
                }
                else if (personalIdiomasDto.iAccionRegistro == 3) //Cambio
                {
                    PersonalIdiomasExtendedDto personalIdiomasDto_ = new PersonalIdiomasExtendedDto();
                    personalIdiomasDto_ = personalIdiomasDao.GET_PERSONAL_IDIOMAS(personalIdiomasDto);
                    if (personalIdiomasDto_ != null)
                    {
                        bResultado &= personalIdiomasDao.UPDATE_PERSONAL_IDIOMAS(personalIdiomasDto);
                    }
                    else
                    {
                        bResultado &= personalIdiomasDao.INSERT_PERSONAL_IDIOMAS(personalIdiomasDto);
                    }
                }
            }
            #endregion Idiomas

            // True only if the member and entry inserts succeeded, the room step (when run)
            // succeeded, and every detail row processed returned true.
            return bResultado;
        }
    }
}
