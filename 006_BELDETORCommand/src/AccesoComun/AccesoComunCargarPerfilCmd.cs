/*
 * Loads the profile list from PerfilDao.SEARCH_PERFILES, with no input, and exposes it through
 * GetResult. PerformOperation returns true only when at least one profile is returned.
 */
using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunCargarPerfilCmd : AbstractCmd
    {
        List<PerfilDto> listPerfilDto;

        public AccesoComunCargarPerfilCmd()
        { }

        protected override string GetName()
        {
            return "AccesoComunCargaPerfilCmd";
        }

        protected override string GetArgumentString()
        {
            // This reads the result field, which stays null until PerformOperation assigns it. It
            // therefore depends on the operation having run first.
            return listPerfilDto.ToString();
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
            listPerfilDto = perfilDao.SEARCH_PERFILES();

            // False when the query returns no profiles. The empty list is still stored for
            // GetResult.
            if (listPerfilDto.Count > 0) b = true;
            else b = false;


            return b;
        }
        public List<PerfilDto> GetResult()
        {
            return listPerfilDto;
        }
    }
}
