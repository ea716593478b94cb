/*
 * Adds three text values and a Pca_StockAlimentos_DetalleDto reference to
 * tbl_Pca_MovimientosStockDto. The inherited iCveStockAlimentosDetalle is filled by the base
 * constructor, while the added values start null and must be set through their properties.
 */
namespace BELDETOR.Dto.Placa
{
    /// <summary>
    /// Procesamiento especial para representar la información de movimientos de stock
    /// </summary>
    public class tbl_Pca_MovimientosStockExtendedDto : tbl_Pca_MovimientosStockDto
    {
        #region Atributos      

        private string _cFechaLargaVale;
        private string _cCapacidad;
        private string _cCantidadSolicitada;
        #endregion
        #region Accesadores

        public string cFechaLargaVale
        {
            set { _cFechaLargaVale = value; }
            get { return _cFechaLargaVale; }
        }

        public string cCapacidad
        {
            set { _cCapacidad = value; }
            get { return _cCapacidad; }
        }

        public string cCantidadSolicitada
        {
            set { _cCantidadSolicitada = value; }
            get { return _cCantidadSolicitada; }
        }

        /// <summary>
        /// This auto-property is named after its own type and is separate from the inherited
        /// iCveStockAlimentosDetalle; it starts null.
        /// </summary>
        public Pca_StockAlimentos_DetalleDto Pca_StockAlimentos_DetalleDto { get; set; }

        #endregion

        #region Constructores
        public tbl_Pca_MovimientosStockExtendedDto()
            : base()
        {
        }
        #endregion
    }
}
