/*
 * Adds a decimal dTotalIngrediente, starting at 0, to Pca_MinutaDesarrollada_DetalleDto; nothing
 * here computes or checks the total.
 */
namespace BELDETOR.Dto.Placa
{
    public class Pca_MinutaDesarrollada_DetalleExtendedDto : Pca_MinutaDesarrollada_DetalleDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public Pca_MinutaDesarrollada_DetalleExtendedDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public decimal dTotalIngrediente { get; set; }
        #endregion
    }
}
