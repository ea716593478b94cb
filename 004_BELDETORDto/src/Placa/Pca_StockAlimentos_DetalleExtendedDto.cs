/*
 * Adds cUnidadMedidaPresentacion, dCantidadNecesaria, dCantidadFaltante, iNumeroRaciones and
 * iPresentacionesRequeridas to Pca_StockAlimentos_DetalleDto. These are plain auto-properties, so
 * nothing here derives dCantidadFaltante from dCantidadNecesaria.
 */
namespace BELDETOR.Dto.Placa
{
    public class Pca_StockAlimentos_DetalleExtendedDto : Pca_StockAlimentos_DetalleDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public Pca_StockAlimentos_DetalleExtendedDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public string cUnidadMedidaPresentacion { get; set; }
        public decimal dCantidadNecesaria { get; set; }
        public decimal dCantidadFaltante { get; set; }
        public int iNumeroRaciones { get; set; }
        public int iPresentacionesRequeridas { get; set; }
        #endregion
    }
}
