/*
 * Loads a complete personnel record for one CURP: the general data first, then five dependent
 * sections (academic, complementary, professional experience, languages and fingerprints). Every
 * DAO shares the same connection and transaction. The dependent lists are fetched only when the
 * general data exists, and each query is keyed by the input DTO's sCurp. Each section is exposed
 * through its own getter after execution.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalDetalleCmd : AbstractCmd
    {
        private PersonalDto personalDto;
        /// <summary>
        /// General data for the person; its presence decides whether anything else is loaded.
        /// </summary>
        private PersonalExtendedDto resultPersonalDatosGeneralesDto;
        /// <summary>
        /// The five lists below stay null when the general data lookup returns null.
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
            bool bEsCorrecto = false;
            PersonalDao _dao = new PersonalDao(sqlConnection, sqlTransaction);
            PersonalDatosAcademicosDao _daoPerDatosAcademicos = new PersonalDatosAcademicosDao(sqlConnection, sqlTransaction);
            PersonalDatosComplementariosDao _daoPerDatosComple = new PersonalDatosComplementariosDao(sqlConnection, sqlTransaction);
            PersonalExperienciaProfesionalDao _daoPerEXPProfesional = new PersonalExperienciaProfesionalDao(sqlConnection, sqlTransaction);
            PersonalIdiomasDao _daoPerIdiomas = new PersonalIdiomasDao(sqlConnection, sqlTransaction);
            PersonalHuellaDigitalDao _daoPerHuellas = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);

            // A null result means no matching person, and the method then returns false without
            // running the five section queries.
            resultPersonalDatosGeneralesDto = _dao.GET_PERSONAL_DATOS_GENERALES(personalDto);
            if (resultPersonalDatosGeneralesDto != null)
            {
                bEsCorrecto = true;
                /*Obtenemos Datos Academicos*/
                PersonalDatosAcademicosDto _DatosAcademicosDto = new PersonalDatosAcademicosDto();
                _DatosAcademicosDto.sCurp = personalDto.sCurp;
                listPersonalDatosAcademicosDto = _daoPerDatosAcademicos.SEARCH_PERSONAL_DATOS_ACADEMICOS(_DatosAcademicosDto);

                /*Obtenemos datos complementarios*/
                PersonalDatosComplementariosDto _DatosComplementariosDto = new PersonalDatosComplementariosDto();
                _DatosComplementariosDto.sCurp = personalDto.sCurp;
                listPersonalDatosComplementariosDto = _daoPerDatosComple.SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS(_DatosComplementariosDto);

                /*Obtenemos datos del area de Experiencia Profesional*/
                PersonalExperienciaProfesionalDto _DatosExpProfesionalDto = new PersonalExperienciaProfesionalDto();
                _DatosExpProfesionalDto.sCurp = personalDto.sCurp;
                listPersonalExperienciaProfesionalDto = _daoPerEXPProfesional.SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL(_DatosExpProfesionalDto);
                
                /*Obtenemos Datos del area de Idiomas*/
                PersonalIdiomasDto _DatosIdiomasDto = new PersonalIdiomasDto();
                _DatosIdiomasDto.sCurp = personalDto.sCurp;
                listPersonalIdiomasDto = _daoPerIdiomas.SEARCH_PERSONAL_IDIOMAS(_DatosIdiomasDto);

                /*Obtenemos Huellas del personal*/
                PersonalHuellaDigitalDto _DatosHuellasDto = new PersonalHuellaDigitalDto();
                _DatosHuellasDto.sCurp = personalDto.sCurp;
                // Fingerprints are loaded last; a failure in an earlier DAO call would leave this
                // and later lists unset.
                listPersonalHuellaDto = _daoPerHuellas.SEARCH_PERSONAL_HUELLA(_DatosHuellasDto);

            }
            else
            {
                // Leaves every list field as it was, which is null on a first run.
                bEsCorrecto = false; 
            }

            return bEsCorrecto;
        }

        /// <summary>
        /// Null when the person was not found or the command has not run.
        /// </summary>
        public PersonalExtendedDto GetResultDatosGenerales()
        {
            return resultPersonalDatosGeneralesDto;
        }

        /// <summary>
        /// The section getters return null under the same conditions as GetResultDatosGenerales,
        /// and otherwise whatever list the matching DAO returned.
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
