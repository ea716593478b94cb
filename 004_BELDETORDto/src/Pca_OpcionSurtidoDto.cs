/*
 * A supply option with a key, a description and a deleted flag, plus a list of purchase orders
 * that stays null until assigned. It adds no ToString override.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_OpcionSurtidoDto : AbstractDto
    {
        #region Properties
        public int iCveOpcionSurtido { get; set; }
        public string cDescripcion { get; set; }
        public bool bEliminado { get; set; }
        #endregion

        #region Propiedades
        public List<Pca_OrdenCompraDto> Lista_Pca_OrdenCompraDto { get; set; }
        #endregion

        #region Constructores
        public Pca_OpcionSurtidoDto()
        {
        }
        #endregion
    }
}
