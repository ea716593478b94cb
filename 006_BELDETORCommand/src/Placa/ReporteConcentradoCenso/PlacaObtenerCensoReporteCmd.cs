/*
 * Reads one census report record for the iCveConcentradoRaciones key given to the constructor and
 * keeps it for GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ReporteConcentradoCenso
{
    public class PlacaObtenerCensoReporteCmd : AbstractCmd
    {
        private readonly int _iCveConcentradoRaciones;
        private Pca_CensoExtendedDto _censo;

        public PlacaObtenerCensoReporteCmd(int iCveConcentradoRaciones)
        {
            _iCveConcentradoRaciones = iCveConcentradoRaciones;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerCensoReporteCmd";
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
            // The key alone forms the argument string, so key 42 gives "42".
            return _iCveConcentradoRaciones.ToString();
        }

        protected override bool PerformOperation()
        {
            Pca_CensoDao censoDao = new Pca_CensoDao(sqlConnection, sqlTransaction);
            _censo = censoDao.READ_CENSO_REPORTE(_iCveConcentradoRaciones);
            // True is returned whenever the read does not throw, so a null record from the DAO
            // still counts as success and reaches the caller through GetResult.
            return true;
        }

        public Pca_CensoExtendedDto GetResult()
        {
            return _censo;
        }
    }
}
