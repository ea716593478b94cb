/*
 * Adds three string auto-properties, cFechaLargaVale, cCapacidad and cCantidadSolicitada, to
 * Pca_MovimientosStockDto. They are stored as text, so no date or number formatting happens here.
 */
namespace BELDETOR.Dto.Placa
{
    public class tbl_Pca_MovimientosStockExtendedDto : Pca_MovimientosStockDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public tbl_Pca_MovimientosStockExtendedDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public string cFechaLargaVale { get; set; }
        public string cCapacidad { get; set; }
        public string cCantidadSolicitada { get; set; }
        #endregion


    }
}
