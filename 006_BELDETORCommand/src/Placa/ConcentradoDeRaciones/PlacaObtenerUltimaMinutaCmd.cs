/*
 * Reads the latest developed minuta through READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA and
 * exposes it through GetResult. The command takes no inputs and reports success whenever the read
 * does not throw.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaObtenerUltimaMinutaCmd : AbstractCmd
    {
        /// <summary>
        /// Null until PerformOperation stores the DAO's result, which is handed back unchanged.
        /// </summary>
        private Pca_MinutaDesarrolladaDto _ultimaNinutaDesarrollada;

        public PlacaObtenerUltimaMinutaCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerUltimaMinutaCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => string.Empty;

        protected override bool PerformOperation()
        {
            var pca_MinutaDesarrolladaDao = new Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            _ultimaNinutaDesarrollada = pca_MinutaDesarrolladaDao.READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA();

            return true;
        }

        public Pca_MinutaDesarrolladaDto GetResult() => _ultimaNinutaDesarrollada;
    }
}
