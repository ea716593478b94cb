/*
 * Loads the full category catalogue through CategoriasDao.SEARCH_CATEGORIAS, without a
 * transaction, and exposes it through GetResult. The DTO given to the constructor is not passed to
 * the query; it only feeds GetArgumentString.
 */
using System.Collections.Generic;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
 
namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarCategoriasCmd : AbstractCmd
    {
        private CategoriasDto categoriasDto;
        private List<CategoriasExtendedDto> listCategoriasDto;

        public PersonalBuscarCategoriasCmd(CategoriasDto dto)
        {
            this.categoriasDto = dto;
        }

        protected override string GetName()
        {
            return "PersonalBuscarCategoriasCmd";
        }

        protected override string GetArgumentString()
        {
            return categoriasDto.ToString();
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
        /// Succeeds only when at least one category comes back. An empty catalogue returns false,
        /// but the empty list is still kept for GetResult.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            CategoriasDao categoriasDao = new CategoriasDao(sqlConnection, sqlTransaction);

            listCategoriasDto = categoriasDao.SEARCH_CATEGORIAS();

            if(listCategoriasDto.Count > 0)
                bResultado = true;
            else
                bResultado = false;

            return bResultado;
        }

        //Método para recibir resultados de la busqueda
        public List<CategoriasExtendedDto> GetResult()
        {
            // Null if PerformOperation has not run yet.
            return listCategoriasDto;
        }
    }
}
