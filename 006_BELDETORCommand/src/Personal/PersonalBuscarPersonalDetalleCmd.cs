/*
 * Gathers one staff member's full record in a single read. The general data is loaded first, then
 * the academic, complementary, professional experience, language and fingerprint lists, each
 * looked up by the CURP of the input DTO. The general data acts as a gate: when
 * GET_PERSONAL_DATOS_GENERALES finds nothing, none of the five lists is loaded and the operation
 * reports false. Each result is kept in its own field and read afterwards through the matching
 * getter.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalDetalleCmd : AbstractCmd
    {
        private PersonalDto personalDto;
        /// <summary>
        /// Null when no staff matched; the five list fields then stay null as well.
        /// </summary>
        private PersonalExtendedDto resultPersonalDatosGeneralesDto;
        /// <summary>
        /// Each list is loaded only after the general data was found, and each through a fresh DTO
        /// that carries just the CURP.
        /// </summary>
        private List<PersonalDatosAcademicosExtendedDto> listPersonalDatosAcademicosDto;
        private List<PersonalDatosComplementariosExtendedDto> listPersonalDatosComplementariosDto;
        private List<PersonalExperienciaProfesionalExtendedDto> listPersonalExperienciaProfesionalDto;
        private List<PersonalIdiomasExtendedDto> listPersonalIdiomasDto;
        private List<PersonalHuellaDigitalExtendedDto> listPersonalHuellaDto;

        public PersonalBuscarPersonalDetalleCmd(PersonalDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "PersonalBuscarPersonalDatosGeneralesCmd";
        }

        protected override string GetArgumentString()
        {
            return personalDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            
            bool result = false;
            // All six DAOs share the inherited connection and transaction, and are built before it
            // is known whether the staff member exists.
            PersonalDao personalDao=new PersonalDao(sqlConnection, sqlTransaction);
            PersonalDatosAcademicosDao personalDatosAcademicosDao = new PersonalDatosAcademicosDao(sqlConnection, sqlTransaction);
            PersonalDatosComplementariosDao personalDatosComplementariosDao = new PersonalDatosComplementariosDao(sqlConnection, sqlTransaction);
            PersonalExperienciaProfesionalDao personalExperienciaProfesionalDao = new PersonalExperienciaProfesionalDao(sqlConnection, sqlTransaction);
            PersonalIdiomasDao personalIdiomasDao = new PersonalIdiomasDao(sqlConnection, sqlTransaction);
            PersonalHuellaDigitalDao huellaDigitalDao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);

            resultPersonalDatosGeneralesDto = personalDao.GET_PERSONAL_DATOS_GENERALES(personalDto);
            // A found record alone sets success; empty lists loaded below do not change the result
            // to false.
            if (resultPersonalDatosGeneralesDto != null)
            {
                result = true;
                PersonalDatosAcademicosDto personalDatosAcademicosDto = new PersonalDatosAcademicosDto();
                // The CURP comes from the input DTO, not from the general data just loaded.
                personalDatosAcademicosDto.sCurp = personalDto.sCurp;
                listPersonalDatosAcademicosDto = personalDatosAcademicosDao.SEARCH_PERSONAL_DATOS_ACADEMICOS(personalDatosAcademicosDto);

                PersonalDatosComplementariosDto personalDatosComplementariosDto = new PersonalDatosComplementariosDto();
                personalDatosComplementariosDto.sCurp = personalDto.sCurp;
                listPersonalDatosComplementariosDto = personalDatosComplementariosDao.SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS(personalDatosComplementariosDto);

                PersonalExperienciaProfesionalDto personalExperienciaProfesionalDto = new PersonalExperienciaProfesionalDto();
                personalExperienciaProfesionalDto.sCurp = personalDto.sCurp;
                listPersonalExperienciaProfesionalDto = personalExperienciaProfesionalDao.SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL(personalExperienciaProfesionalDto);

                PersonalIdiomasDto personalIdiomasDto = new PersonalIdiomasDto();
                personalIdiomasDto.sCurp = personalDto.sCurp;
                listPersonalIdiomasDto = personalIdiomasDao.SEARCH_PERSONAL_IDIOMAS(personalIdiomasDto);

                PersonalHuellaDigitalDto huellaDto = new PersonalHuellaDigitalDto();
                huellaDto.sCurp = personalDto.sCurp;
                listPersonalHuellaDto = huellaDigitalDao.SEARCH_PERSONAL_HUELLA(huellaDto);
            }
            else
            {
                result = false;
            }

            return result;

        }

        /// <summary>
        /// Read after PerformOperation; null if the staff member was not found or the command never
        /// ran.
        /// </summary>
        public PersonalExtendedDto GetResultDatosGenerales()
        {
            return resultPersonalDatosGeneralesDto;
        }

        /// <summary>
        /// This getter and the ones after it return null unless the general data was found.
        /// </summary>
        public List<PersonalDatosAcademicosExtendedDto> GetResultDatosAcademicos()
        {
            return listPersonalDatosAcademicosDto;
        }

        public List<PersonalDatosComplementariosExtendedDto> GetResultDatosComplementarios()
        {
            return listPersonalDatosComplementariosDto;
        }

        public List<PersonalExperienciaProfesionalExtendedDto> GetResultExperienciaProfesional()
        {
            return listPersonalExperienciaProfesionalDto;
        }

        public List<PersonalIdiomasExtendedDto> GetResultIdiomas()
        {
            return listPersonalIdiomasDto;
        }

        public List<PersonalHuellaDigitalExtendedDto> GetResultHuellas()
        {
            return listPersonalHuellaDto;
        }

    }
}
