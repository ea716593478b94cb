/*
 * Looks up ingredient quantities per dish for the filter DTO through
 * Pca_PorcionIngredienteDao.SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO, outside a transaction. The
 * rows are kept for GetResultCantidadIngrediente.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaBuscarCantidadIngredienteXPlatilloCmd : AbstractCmd
    {
        private Pca_PorcionIngredienteExtendedDto Pca_PorcionIngrediente;
        private List<Pca_PorcionIngredienteExtendedDto> listPcaPorcionIngrediente;

        public PlacaBuscarCantidadIngredienteXPlatilloCmd(Pca_PorcionIngredienteExtendedDto dto)
        {
            this.Pca_PorcionIngrediente = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaCantidadIngredienteXPlatilloCmd";
        }

        protected override string GetArgumentString()
        {
            return Pca_PorcionIngrediente.ToString();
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
        /// Returns true only when the search yields at least one row. The list is stored either
        /// way.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            Pca_PorcionIngredienteDao pca_PorcionIngredienteDao = new Pca_PorcionIngredienteDao(sqlConnection, sqlTransaction);
            listPcaPorcionIngrediente = pca_PorcionIngredienteDao.SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO(Pca_PorcionIngrediente);
            
            if(listPcaPorcionIngrediente.Count > 0)
                bResultado = true;
            else
                bResultado = false;

            return bResultado;
        }

        /// <summary>
        /// Null before PerformOperation runs; otherwise the DAO's list, which may be empty.
        /// </summary>
        public List<Pca_PorcionIngredienteExtendedDto> GetResultCantidadIngrediente()
        {
            return listPcaPorcionIngrediente;
        }
    }
}
