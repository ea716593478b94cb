/*
 * Loads the language catalogue through IdiomasDao.SEARCH_IDIOMAS without a transaction and exposes
 * it through GetResult. The DTO passed in reaches only GetArgumentString, not the query.
 */
using System.Collections.Generic;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarIdiomasCmd : AbstractCmd
    {
        private IdiomasDto idiomasDto;
        private List<IdiomasDto> listIdiomasDto;

        public PersonalBuscarIdiomasCmd(IdiomasDto dto)
        {
            this.idiomasDto = dto;
        }

        protected override string GetName()
        {
            return "PersonalBuscarIdiomasCmd";
        }

        protected override string GetArgumentString()
        {
            return idiomasDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// True when one or more languages are returned, false for an empty list. The list is
        /// stored in either case.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            IdiomasDao idiomasDao = new IdiomasDao(sqlConnection, sqlTransaction);

            listIdiomasDto = idiomasDao.SEARCH_IDIOMAS();

            if (listIdiomasDto.Count > 0)
                bResultado = true;
            else
                bResultado = false;

            return bResultado;
        }

        //Método para recibir resultados de la busqueda
        public List<IdiomasDto> GetResult()
        {
            // Null if PerformOperation has not been run.
            return listIdiomasDto;
        }
    }
}
