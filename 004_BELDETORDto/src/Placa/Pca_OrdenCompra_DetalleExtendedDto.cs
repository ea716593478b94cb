/*
 * Adds cFolioOrdenCompra, iCveMinutaDesarrollada, iNumeroMinuta and dFechaAplicacion to
 * Pca_OrdenCompra_DetalleDto as auto-properties. The folio starts null, the ints at 0 and the date
 * at default(DateTime) until set.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    public class Pca_OrdenCompra_DetalleExtendedDto : Pca_OrdenCompra_DetalleDto
    {
        #region Attributes
        #endregion

        #region Default constructor
        public Pca_OrdenCompra_DetalleExtendedDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public string cFolioOrdenCompra { get; set; }

        public int iCveMinutaDesarrollada { get; set; }

        public int iNumeroMinuta { get; set; }

        public DateTime dFechaAplicacion { get; set; }
        #endregion
    }
}
