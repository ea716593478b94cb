/*
 * Reads the whole fruit catalogue through Pca_CatFrutasDao, with no parameters, and exposes it
 * through GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.AsignarFrutasAguaPlatillo
{
    public class PlacaObtenerFrutasCmd : AbstractCmd
    {
        private List<Pca_CatFrutasDto> _listaFrutas;

        public PlacaObtenerFrutasCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerFrutasCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => "";

        protected override bool PerformOperation()
        {
            Pca_CatFrutasDao pca_CatFrutasDao = new Pca_CatFrutasDao(sqlConnection, sqlTransaction);
            _listaFrutas = pca_CatFrutasDao.SEARCH_ALL_FRUTAS();
            // An empty catalogue is reported as failure, but GetResult still returns the empty
            // list.
            bool blnRetorno = _listaFrutas.Count > 0 ? true : false;

            return blnRetorno;
        }

        public List<Pca_CatFrutasDto> GetResult() => _listaFrutas;
    }
}
