/*
 * Reads the catalogue of food groups through one DAO search and keeps it for GetResult, reporting
 * success only when the catalogue is not empty.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    /// <summary>
    /// Command que se encarga de obtener los grupos alimenticios.
    /// </summary>
    public class PlacaObtenerGruposAlimenticiosCmd : AbstractCmd
    {
        private List<Pca_CatGrupoAlimenticioDto> _listaGruposAlimenticios;

        public PlacaObtenerGruposAlimenticiosCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerGruposAlimenticiosCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return null;
        }

        protected override bool PerformOperation()
        {
            Pca_CatGrupoAlimenticioDao grupoAlimenticioDao = new Pca_CatGrupoAlimenticioDao(sqlConnection, sqlTransaction);
            _listaGruposAlimenticios = grupoAlimenticioDao.SEARCH_GRUPOS_ALIMENTICIOS();

            // Count is read directly, so the DAO is relied on to return a list rather than null;
            // zero groups gives false, yet GetResult still returns the empty list.
            return _listaGruposAlimenticios.Count > 0;
        }

        public List<Pca_CatGrupoAlimenticioDto> GetResult()
        {
            return _listaGruposAlimenticios;
        }
    }
}
