/*
 * Reads every diet regime through READ_REGIMENES_ALIMENTICIOS, with no parameters, and exposes the
 * list through GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.ConcentradoDeRacionesManual
{
    public class PlacaObtenerRegimenAlimenticioConcentradoManualCmd : AbstractCmd
    {
        private List<Pca_CatRegimenAlimenticioDto> _listaRegimenesAlimenticios;

        public PlacaObtenerRegimenAlimenticioConcentradoManualCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerRegimenAlimenticioConcentradoManualCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => "";

        protected override bool PerformOperation()
        {
            var pca_CatRegimenAlimenticioDao = new Pca_CatRegimenAlimenticioDao(sqlConnection, sqlTransaction);
            _listaRegimenesAlimenticios = pca_CatRegimenAlimenticioDao.READ_REGIMENES_ALIMENTICIOS();
            // No regimes yields false, while the empty list remains readable through GetResult.
            // PlacaObtenerHorariosAlimentacionValidosCmd, by contrast, reports success regardless.
            bool blnRetorno = _listaRegimenesAlimenticios.Count > 0 ? true : false;

            return blnRetorno;
        }

        public List<Pca_CatRegimenAlimenticioDto> GetResult() => _listaRegimenesAlimenticios;
    }
}
