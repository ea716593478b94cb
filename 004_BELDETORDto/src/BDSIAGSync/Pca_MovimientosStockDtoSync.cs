/*
 * Holds one record of eleven values on top of BaseDto: an int key, four strings, sFolio and
 * sJustificacion, the int iCveStockAlimentosDetalle, a decimal nCantidad, a DateTime dFecha and a
 * bool bTipoMovimiento. None of the fields is nullable. It can be built empty, from all eleven
 * values, or as a copy of another instance. ToString writes a pipe-delimited line after the base
 * class's text.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable]
    public class Pca_MovimientosStockDtoSync : BaseDto
    {
        #region "Declaracion"
        public int iCveMovimientosStock { get; set; }
        public string sCveNumeroUnidad { get; set; }
        public string sCveDelegacion { get; set; }
        public string sCveEsquema { get; set; }
        public string sCveLocalidad { get; set; }
        public string sFolio { get; set; }
        public string sJustificacion { get; set; }
        public int iCveStockAlimentosDetalle { get; set; }
        /// <summary>
        /// nCantidad is a non-nullable decimal. An empty-constructed instance holds 0 here, and the
        /// class places no limit on sign or size.
        /// </summary>
        public decimal nCantidad { get; set; }
        public System.DateTime dFecha { get; set; }
        /// <summary>
        /// A plain bool, so it has exactly two states and defaults to false when the parameterless
        /// constructor is used.
        /// </summary>
        public bool bTipoMovimiento { get; set; } 
        #endregion
        #region "Constructores"
        public Pca_MovimientosStockDtoSync() : base ()
        {
        }

        /// <summary>
        /// The argument list wraps onto a second line but still follows declaration order, so Folio
        /// comes before Justificacion and both come before CveStockAlimentosDetalle.
        /// </summary>
        public Pca_MovimientosStockDtoSync(int CveMovimientosStock, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, string Folio, string Justificacion,
            int CveStockAlimentosDetalle, decimal Cantidad, DateTime Fecha, bool TipoMovimiento)
        {
            this.iCveMovimientosStock = CveMovimientosStock;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.sFolio = Folio;
            this.sJustificacion = Justificacion;
            this.iCveStockAlimentosDetalle = CveStockAlimentosDetalle;
            this.nCantidad = Cantidad;
            this.dFecha = Fecha;
            this.bTipoMovimiento = TipoMovimiento;
        }

        /// <summary>
        /// Copies each field. The values are structs or immutable strings, so the two instances
        /// stay independent. A null dto throws NullReferenceException.
        /// </summary>
        public Pca_MovimientosStockDtoSync(Pca_MovimientosStockDtoSync dto)
        {
            this.iCveMovimientosStock = dto.iCveMovimientosStock;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.sFolio = dto.sFolio;
            this.sJustificacion = dto.sJustificacion;
            this.iCveStockAlimentosDetalle = dto.iCveStockAlimentosDetalle;
            this.nCantidad = dto.nCantidad;
            this.dFecha = dto.dFecha;
            this.bTipoMovimiento = dto.bTipoMovimiento;
        }
        #endregion
        #region "Metodos"
        /// <summary>
        /// Every value is followed by "|". For example, key 3, sFolio "F1", null sJustificacion and
        /// nCantidad 1.5m produce "3|…|F1||…|1.5|…" under a culture that uses a point as the
        /// decimal separator.
        /// </summary>
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            sMensaje = sMensaje + this.iCveMovimientosStock.ToString() + "|";
            sMensaje = sMensaje + this.sCveNumeroUnidad + "|";
            sMensaje = sMensaje + this.sCveDelegacion + "|";
            sMensaje = sMensaje + this.sCveEsquema + "|";
            sMensaje = sMensaje + this.sCveLocalidad + "|";
            sMensaje = sMensaje + this.sFolio + "|";
            sMensaje = sMensaje + this.sJustificacion + "|";
            sMensaje = sMensaje + this.iCveStockAlimentosDetalle.ToString() + "|";
            sMensaje = sMensaje + this.nCantidad.ToString() + "|";
            // Unlike several sibling classes, dFecha prints with the full culture date and time
            // pattern, not the short date alone.
            sMensaje = sMensaje + this.dFecha.ToString() + "|";
            // The bool prints as "True" or "False".
            sMensaje = sMensaje + this.bTipoMovimiento.ToString() + "|";
            return sMensaje;
        }
        #endregion
    }
}
