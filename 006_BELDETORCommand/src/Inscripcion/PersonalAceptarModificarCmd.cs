/*
 * Saves an edit to one staff record and its four child lists as a single transactional command.
 * IsValidInput loads the stored general data into getPersonalDto and rejects a changed sNss that
 * GET_EXISTECURPNSS reports a message for. PerformOperation compares the incoming personalDto
 * against that stored snapshot to insert or update the room (sala) assignment, then updates the
 * main record. It then walks the academic, complementary, experience and language lists, choosing
 * insert, delete or update-or-insert per row from iAccionRegistro. Each write result is folded
 * into one status flag with &=, and every DAO shares the command's connection and transaction.
 */
namespace BELDETOR.Command.Inscripcion
{
    using BELDETOR.Command;
    using BELDETOR.Dao.Personal;
    using BELDETOR.Dto;
    using BELDETOR.Dto.Personal;
    using System;
    using System.Collections.Generic;
    using System.Data.SqlClient;

    /// <summary>
    /// PerformOperation depends on getPersonalDto having been filled by IsValidInput; until then it
    /// is an empty PersonalDto, so every stored value it compares against is unset.
    /// </summary>
    public class PersonalAceptarModificarCmd : AbstractCmd
    {
        /// <summary>
        /// Handlers must match the Alert delegate declared at the end of this class, which takes a
        /// single message string.
        /// </summary>
        public event Alert Alerta;

        private PersonalDto personalDto = new PersonalDto();
        /// <summary>
        /// Snapshot of the record as currently stored, read in IsValidInput and used by
        /// PerformOperation to detect changes in sNss, siCveCategoria and sCveNumeroSala.
        /// </summary>
        private PersonalDto getPersonalDto = new PersonalDto();
        /// <summary>
        /// Each child list carries rows tagged with iAccionRegistro; the constructor replaces these
        /// empty defaults with the caller's lists.
        /// </summary>
        private List<PersonalDatosAcademicosExtendedDto> listPersonalDatosAcademicosDto = new List<PersonalDatosAcademicosExtendedDto>();
        private List<PersonalDatosComplementariosExtendedDto> listPersonalDatosComplementariosDto = new List<PersonalDatosComplementariosExtendedDto>();
        private List<PersonalExperienciaProfesionalExtendedDto> listPersonalExperienciaProfesionalDto = new List<PersonalExperienciaProfesionalExtendedDto>();
        private List<PersonalIdiomasExtendedDto> listPersonalIdiomasDto = new List<PersonalIdiomasExtendedDto>();

        public PersonalAceptarModificarCmd(
                PersonalDto personalDto,
                List<PersonalDatosAcademicosExtendedDto> listPersonalDatosAcademicosDto,
                List<PersonalDatosComplementariosExtendedDto> listPersonalDatosComplementariosDto,
                List<PersonalExperienciaProfesionalExtendedDto> listPersonalExperienciaProfesionalDto,
                List<PersonalIdiomasExtendedDto> listPersonalIdiomasDto
            )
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
            return "PersonalAceptarModificarCmd";
        }

        /// <summary>
        /// The command's argument text is just the ToString of the edited general data, so the
        /// child lists do not appear in it.
        /// </summary>
        protected override string GetArgumentString()
        {
            return this.personalDto.ToString();
        }

        /// <summary>
        /// Returning true marks the command as transactional; every DAO below is built with
        /// this.sqlTransaction so all writes share it.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool status = true;
            PersonalDao personalDao = new PersonalDao(this.sqlConnection, this.sqlTransaction);

            // Loads the stored general data for the same person, keeping it in the field for the
            // later sala and category comparisons.
            this.getPersonalDto = personalDao.GET_PERSONAL_DATOS_GENERALES(this.personalDto);
            // The duplicate check runs only when sNss differs from the stored value, so saving an
            // unchanged sNss never fails here.
            if (this.personalDto.sNss != this.getPersonalDto.sNss)
            {
                PersonalDto aux = new PersonalDto();
                // An empty sNss is sent as "-" and sCurp is always "-", so the person's own CURP
                // is never part of this lookup.
                aux.sNss = string.IsNullOrEmpty(this.personalDto.sNss) ? "-" : this.personalDto.sNss;
                aux.sCurp = "-";

                string mensaje = personalDao.GET_EXISTECURPNSS(aux);
                // Any non-empty text returned is added as a validation error and makes the input
                // invalid; an empty or null result lets the save continue.
                if (!string.IsNullOrEmpty(mensaje))
                {
                    this.AddValidationError(mensaje);
                    status = false;
                }
            }

            return status;
        }

        protected override bool PerformOperation()
        {
            bool status = true;
            PersonalDao personalDao = new PersonalDao(this.sqlConnection, this.sqlTransaction);

            //INSERT AND UPDATE PERSONAL SALA.
            PersonalSalaDao personalSalaDao = new PersonalSalaDao(this.sqlConnection, this.sqlTransaction);
            PersonalSalaDto personalSalaDto = new PersonalSalaDto();
            personalSalaDto.sCurp = this.personalDto.sCurp;
            personalSalaDto.sCveNumeroSala = this.personalDto.sCveNumeroSala;

            // Applies when the stored siCveCategoria is 30 and the new one is not; the current
            // sala row is updated using the new sCurp and sCveNumeroSala.
            if (this.getPersonalDto.siCveCategoria == 30 && this.personalDto.siCveCategoria != 30)
            {
                status &= personalSalaDao.UPDATE_PERSONAL_SALA(personalSalaDto);
            }

            // Example: stored sCveNumeroSala is empty and the new one is "5", so a sala row for
            // "5" is inserted starting today.
            if (string.IsNullOrEmpty(this.getPersonalDto.sCveNumeroSala) && !string.IsNullOrEmpty(this.personalDto.sCveNumeroSala))
            {
                // Formatting to a short date and parsing back drops the time of day, leaving
                // midnight of the current date under the current culture.
                personalSalaDto.dFechaIncio = Convert.ToDateTime(DateTime.Now.ToShortDateString());
                status &= personalSalaDao.INSERT_PERSONAL_SALA(personalSalaDto);
            }
            else if (!string.IsNullOrEmpty(this.getPersonalDto.sCveNumeroSala) && this.getPersonalDto.sCveNumeroSala != this.personalDto.sCveNumeroSala)
            {
                // Example: stored "3", new "5": the update runs first, and only if it returns true
                // is a row for "5" inserted. Stored "3", new empty: only the update runs. Only the
                // insert's result is folded into status on this path.
                if (personalSalaDao.UPDATE_PERSONAL_SALA(personalSalaDto))
                {
                    if (!string.IsNullOrEmpty(this.personalDto.sCveNumeroSala))
                    {
                        // The new assignment starts at midnight of the following day rather than
                        // today.
                        personalSalaDto.dFechaIncio = Convert.ToDateTime(DateTime.Now.AddDays(1).ToShortDateString());
                        status &= personalSalaDao.INSERT_PERSONAL_SALA(personalSalaDto);
                    }
                }
            }

            // The main record is updated after the sala rows and before any child list is
            // processed.
            status &= personalDao.UPDATE_PERSONAL(this.personalDto);

            PersonalDatosAcademicosDao personalDatosAcademicosDao = new PersonalDatosAcademicosDao(this.sqlConnection, this.sqlTransaction);
            // iAccionRegistro 1 inserts, 2 deletes, and 3 updates an existing row or inserts when
            // none is found; any other value leaves the row untouched.
            foreach (PersonalDatosAcademicosExtendedDto personalDatosAcademicosDto in this.listPersonalDatosAcademicosDto)
            {
                if (personalDatosAcademicosDto.iAccionRegistro == 1)
                {
                    status &= personalDatosAcademicosDao.INSERT_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                }
                else if (personalDatosAcademicosDto.iAccionRegistro == 2)
                {
                    status &= personalDatosAcademicosDao.DELETE_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                }
                else if (personalDatosAcademicosDto.iAccionRegistro == 3)
                {
                    PersonalDatosAcademicosDto aux = new PersonalDatosAcademicosDto();
                    // A null result means no stored row matched, so the row is inserted instead of
                    // updated.
                    aux = personalDatosAcademicosDao.GET_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                    if (aux != null)
                    {
                        status &= personalDatosAcademicosDao.UPDATE_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                    }
                    else
                    { 
                        status &= personalDatosAcademicosDao.INSERT_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);
                    }
                }
            }

            PersonalDatosComplementariosDao personalDatosComplementariosDao = new PersonalDatosComplementariosDao(this.sqlConnection, this.sqlTransaction);
            // Complementary data follows the same 1, 2 and 3 dispatch, including the null check
            // that turns an update into an insert.
            foreach (PersonalDatosComplementariosExtendedDto personalDatosComplementariosDto in this.listPersonalDatosComplementariosDto)
            {
                if (personalDatosComplementariosDto.iAccionRegistro == 1)
                {
                    status &= personalDatosComplementariosDao.INSERT_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                }
                else if (personalDatosComplementariosDto.iAccionRegistro == 2)
                {
                    status &= personalDatosComplementariosDao.DELETE_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                }
                else if (personalDatosComplementariosDto.iAccionRegistro == 3)
                {
                    PersonalDatosComplementariosExtendedDto aux = new PersonalDatosComplementariosExtendedDto();
                    aux = personalDatosComplementariosDao.GET_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                    if (aux != null)
                    {
                        status &= personalDatosComplementariosDao.UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                    }
                    else
                    {
                        status &= personalDatosComplementariosDao.INSERT_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);
                    }
                }
            }

            PersonalExperienciaProfesionalDao personalExperienciaProfesionalDao = new PersonalExperienciaProfesionalDao(this.sqlConnection, this.sqlTransaction);
            // Professional experience rows use the same dispatch; each result is combined into
            // status, so one false makes the whole operation report failure.
            foreach (PersonalExperienciaProfesionalExtendedDto personalExperienciaProfesionalDto in this.listPersonalExperienciaProfesionalDto)
            {
                if (personalExperienciaProfesionalDto.iAccionRegistro == 1)
                {
                    status &= personalExperienciaProfesionalDao.INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                }
                else if (personalExperienciaProfesionalDto.iAccionRegistro == 2)
                {
                    status &= personalExperienciaProfesionalDao.DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                }
                else if (personalExperienciaProfesionalDto.iAccionRegistro == 3)
                {
                    PersonalExperienciaProfesionalExtendedDto aux = new PersonalExperienciaProfesionalExtendedDto();
                    aux = personalExperienciaProfesionalDao.GET_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                    if (aux != null)
                    {
                        status &= personalExperienciaProfesionalDao.UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                    }
                    else
                    {
                        status &= personalExperienciaProfesionalDao.INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);
                    }
                }
            }

            PersonalIdiomasDao personalIdiomasDao = new PersonalIdiomasDao(this.sqlConnection, this.sqlTransaction);
            // Language rows are handled last, with the same insert, delete and update-or-insert
            // choice per iAccionRegistro.
            foreach (PersonalIdiomasExtendedDto personalIdiomasDto in this.listPersonalIdiomasDto)
            {
                if (personalIdiomasDto.iAccionRegistro == 1)
                {
                    status &= personalIdiomasDao.INSERT_PERSONAL_IDIOMAS(personalIdiomasDto);
                }
                else if (personalIdiomasDto.iAccionRegistro == 2)
                {
                    status &= personalIdiomasDao.DELETE_PERSONAL_IDIOMAS(personalIdiomasDto);
                }
                else if (personalIdiomasDto.iAccionRegistro == 3)
                {
                    PersonalIdiomasExtendedDto aux = new PersonalIdiomasExtendedDto();
                    aux = personalIdiomasDao.GET_PERSONAL_IDIOMAS(personalIdiomasDto);
                    if (aux != null)
                    {
                        status &= personalIdiomasDao.UPDATE_PERSONAL_IDIOMAS(personalIdiomasDto);
                    }
                    else
                    {
                        status &= personalIdiomasDao.INSERT_PERSONAL_IDIOMAS(personalIdiomasDto);
                    }
                }
            }

            // The returned status is true only when every write performed succeeded.
            return status;
        }

        /// <summary>
        /// Signature for the Alerta event: a handler receives one message string and returns
        /// nothing.
        /// </summary>
        public delegate void Alert(string sMensaje);
    }
}
