/*
 * Loads privilege records through PrivilegioDao.SEARCH_PRIVILEGIO and stores them for GetResult.
 * The DTO passed to the constructor is not handed to the query. It only supplies the text returned
 * by GetArgumentString. PerformOperation succeeds only when the returned list is non-empty.
 */
using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunBuscarPrivilegioCmd : AbstractCmd
    {
        PrivilegioExtendedDto privilegioDto;
        List<PrivilegioExtendedDto> listPrivilegioDto;

        public AccesoComunBuscarPrivilegioCmd(PrivilegioExtendedDto dto)
        {
            privilegioDto = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunBuscarPrivilegioCmd";
        }

        protected override string GetArgumentString()
        {
            return privilegioDto.ToString();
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

            PrivilegioDao privilegioDao = new PrivilegioDao(sqlConnection, sqlTransaction);
            // SEARCH_PRIVILEGIO takes no arguments, so the fields of privilegioDto do not narrow
            // the search.
            listPrivilegioDto = privilegioDao.SEARCH_PRIVILEGIO();

            if (listPrivilegioDto.Count > 0) b = true;
            else b = false;


            return b;
        }
        /// <summary>
        /// Null before PerformOperation has run, otherwise the list from the DAO.
        /// </summary>
        public List<PrivilegioExtendedDto> GetResult()
        {
            return listPrivilegioDto;
        }
    }
}
