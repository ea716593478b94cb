/*
 * Looks up profiles tied to a person through PerfilDao.SEARCH_PERFILES_BY_PERSONA, using the
 * criteria carried in a PerfilExtendedDto. The results are kept in listPerfilesDto for GetResult.
 * The boolean outcome of PerformOperation only says whether any profile was found.
 */
using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunBuscarUsuarioCmd : AbstractCmd
    {
        PerfilExtendedDto perfilDto;
        List<PerfilExtendedDto> listPerfilesDto;

        public AccesoComunBuscarUsuarioCmd(PerfilExtendedDto dto)
        {
            perfilDto = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunBuscarUsuarioCmd";
        }

        protected override string GetArgumentString()
        {
            return perfilDto.ToString();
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

            bool b = false;

            PerfilDao perfilDao = new PerfilDao(sqlConnection, sqlTransaction);
            // The criteria are the DTO exactly as given to the constructor. Nothing here validates
            // or alters it before the search.
            listPerfilesDto = perfilDao.SEARCH_PERFILES_BY_PERSONA(perfilDto);

            if (listPerfilesDto.Count > 0) b = true;
            else b = false;


            return b;
        }
        /// <summary>
        /// Null before PerformOperation has run. Afterwards it is the DAO's list, which may be
        /// empty.
        /// </summary>
        public List<PerfilExtendedDto> GetResult()
        {
            return listPerfilesDto;
        }
    }
}
