/*
 * Loads a user's identity by login, then the person records tied to it. GET_BY_LOGIN fills
 * resultIdentidadDto, and its sOIDPersona is the key for SEARCH_PERSONA_BY_OID. The second step
 * runs only when the first found an identity. The constructor does not set bIsEncrypted.
 */
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.Inicio
{
    public class InicioLoginCmd : AbstractCmd
    {
        private IdentidadDto identidadDto = new IdentidadDto();
        private PersonaDto personaDto = new PersonaDto();

        private IdentidadDto resultIdentidadDto = new IdentidadDto();
        /// <summary>
        /// Starts empty, so after a failed login GetByOIDPersona returns an empty list rather than
        /// null.
        /// </summary>
        private List<PersonaDto> listPersonaDto = new List<PersonaDto>();

        public InicioLoginCmd(IdentidadDto dto)
        {
            identidadDto = dto;
        }

        protected override string GetName()
        {
            return "InicioLoginCmd";
        }

        protected override string GetArgumentString()
        {
            return identidadDto.ToString();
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
            bool bRespuesta = false;

            if (DatosGetByLogin())
            {
                if (DatosGetByOIDPersona())
                {
                    bRespuesta = true;
                }
            }

            return bRespuesta;
        }


        private bool DatosGetByLogin()
        {
            bool bRespuesta = false;

            IdentidadDao idenDao = new IdentidadDao(sqlConnection,sqlTransaction);

            // A null from the DAO overwrites the initial empty dto; GetByLogin then returns null,
            // and PerformOperation skips the person search.
            resultIdentidadDto = idenDao.GET_BY_LOGIN(identidadDto);

            if (resultIdentidadDto != null)
            {
                bRespuesta = true;
            }
            else
            {
                bRespuesta = false;
            }

            return bRespuesta;
        }

        private bool DatosGetByOIDPersona()
        {
            bool bRespuesta = false;

            PersonaDao personaDao = new PersonaDao(sqlConnection, sqlTransaction);

            // Reuses the personaDto field and copies in the OID from the login result. This
            // depends on DatosGetByLogin having set a non-null resultIdentidadDto.
            personaDto.sOIDPersona = resultIdentidadDto.sOIDPersona;

            listPersonaDto = personaDao.SEARCH_PERSONA_BY_OID(personaDto);

            // Returns true whatever the search finds, so a login with no person records still
            // succeeds.
            bRespuesta = true;

            return bRespuesta;

        }

        public IdentidadDto GetByLogin()
        {
            return resultIdentidadDto;
        }

        public List<PersonaDto> GetByOIDPersona()
        {
            return listPersonaDto;
        }


    }
}
