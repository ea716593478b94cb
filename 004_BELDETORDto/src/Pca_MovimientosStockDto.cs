/*
 * Records one stock movement: location keys, a folio, a justification, the stock-detail key, a
 * decimal quantity, a date and two flags. It also has an optional reference to the stock-detail
 * record. ToString writes the fields in a pipe-delimited line after the AbstractDto text.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_MovimientosStockDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveMovimientosStock { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        public string cFolio { get; set; }
        public string cJustificacion { get; set; }
        public int iCveStockAlimentosDetalle { get; set; }
        public decimal dCantidad { get; set; }
        /// <summary>
        /// With no initializer this is DateTime.MinValue until set, so an unset date is written as
        /// that value rather than as empty.
        /// </summary>
        public DateTime dFecha { get; set; }
        /// <summary>
        /// Plain bool; the shown code attaches no meaning to true or false.
        /// </summary>
        public bool bTipoMovimiento { get; set; }
        public bool bEnviar { get; set; }


        /// <summary>
        /// Null on a new instance and not tied to iCveStockAlimentosDetalle.
        /// </summary>
        public Pca_StockAlimentos_DetalleDto Pca_StockAlimentos_DetalleDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_MovimientosStockDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// Quantity and date use the current culture's format. Null folio or justification strings
        /// add nothing before their pipes.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveMovimientosStock.ToString() + "|";
            resul += this.CveNumeroUnidad + "|";
            resul += this.CveDelegacion + "|";
            resul += this.CveEsquema + "|";
            resul += this.CveLocalidad + "|";
            resul += this.cFolio + "|";
            resul += this.cJustificacion + "|";
            resul += this.iCveStockAlimentosDetalle.ToString() + "|";
            resul += this.dCantidad.ToString() + "|";
            resul += this.dFecha.ToString() + "|";
            resul += this.bTipoMovimiento.ToString() + "|";
            return resul;
        }
    }
}
