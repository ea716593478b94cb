/*
 * Describes one stock movement for a unit: the unit key columns inherited from Pca_LlaveUnidadDto,
 * plus a movement key, folio, justification, linked stock-detail object, decimal quantity, date
 * and boolean movement type. The parameterless constructor creates an empty detail object, while
 * the full-value and copy constructors take the detail they are given. ToString writes every value
 * after the base text separated by pipes, and reaches into the detail object for its key.
 */
using System;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Dto
{
    public class tbl_Pca_MovimientosStockDto : Pca_LlaveUnidadDto
    {

        #region Atributos
        private int _iCveMovimientosStock;
        private string _cFolio;
        private string _cJustificacion;
        /// <summary>
        /// Holds a whole tbl_Pca_StockAlimentos_DetalleDto despite the iCve prefix; ToString reads
        /// that object's own iCveStockAlimentosDetalle member.
        /// </summary>
        private tbl_Pca_StockAlimentos_DetalleDto _iCveStockAlimentosDetalle;
        private decimal _dCantidad;
        /// <summary>
        /// Without an access modifier this field is private. If it is never set, it stays at
        /// default(DateTime), which is DateTime.MinValue.
        /// </summary>
        DateTime _dFecha;
        private bool _bTipoMovimiento;
        #endregion

        #region Accesadores

        public int iCveMovimientosStock
        {
            set { _iCveMovimientosStock = value; }
            get { return _iCveMovimientosStock; }
        }

        public string cFolio
        {
            set { _cFolio = value; }
            get { return _cFolio; }
        }



        public string cJustificacion
        {
            set { _cJustificacion = value; }
            get { return _cJustificacion; }
        }

        public tbl_Pca_StockAlimentos_DetalleDto iCveStockAlimentosDetalle
        {
            set { _iCveStockAlimentosDetalle = value; }
            get { return _iCveStockAlimentosDetalle; }
        }

        public decimal dCantidad
        {
            set { _dCantidad = value; }
            get { return _dCantidad; }
        }

        public DateTime dFecha
        {
            set { _dFecha = value; }
            get { return _dFecha; }
        }

        public bool bTipoMovimiento
        {
            set { _bTipoMovimiento = value; }
            get { return _bTipoMovimiento; }
        }

        #endregion

        #region Constructores

        /// <summary>
        /// Creating the detail object here gives ToString a detail to read the key from on a fresh
        /// instance.
        /// </summary>
        public tbl_Pca_MovimientosStockDto()
            : base()
        {
            this.iCveStockAlimentosDetalle = new tbl_Pca_StockAlimentos_DetalleDto();
        }

        /// <summary>
        /// Implicitly runs the base parameterless constructor first, then assigns the inherited key
        /// properties and the rest. The detail object is stored as passed, and no empty one is
        /// created.
        /// </summary>
        public tbl_Pca_MovimientosStockDto(int iCveMovimientosStock, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, string cFolio, string cJustificacion, tbl_Pca_StockAlimentos_DetalleDto iCveStockAlimentosDetalle, decimal dCantidad, DateTime dFecha, bool bTipoMovimiento)
        {
            this.iCveMovimientosStock = iCveMovimientosStock;
            this.CveNumeroUnidad = CveNumeroUnidad;
            this.CveDelegacion = CveDelegacion;
            this.CveEsquema = CveEsquema;
            this.CveLocalidad = CveLocalidad;
            this.cFolio = cFolio;
            this.cJustificacion=cJustificacion;
            this.iCveStockAlimentosDetalle = iCveStockAlimentosDetalle;
            this.dCantidad = dCantidad;
            this.dFecha = dFecha;
            this.bTipoMovimiento = bTipoMovimiento;
        }

        /// <summary>
        /// Reads the source through its public properties; a null dto throws NullReferenceException
        /// on the first read.
        /// </summary>
        public tbl_Pca_MovimientosStockDto(tbl_Pca_MovimientosStockDto dto)
        {
            this.iCveMovimientosStock = dto.iCveMovimientosStock;
            this.CveNumeroUnidad = dto.CveNumeroUnidad;
            this.CveDelegacion = dto.CveDelegacion;
            this.CveEsquema = dto.CveEsquema;
            this.CveLocalidad = dto.CveLocalidad;
            this.cFolio = dto.cFolio;
            this.cJustificacion = dto.cJustificacion;
            this.iCveStockAlimentosDetalle = dto.iCveStockAlimentosDetalle;
            this.dCantidad = dto.dCantidad;
            this.dFecha = dto.dFecha;
            this.bTipoMovimiento = dto.bTipoMovimiento;
        }

        #endregion

        #region Metodos Propios

        /// <summary>
        /// Eleven values follow the base text, each with a trailing pipe. dCantidad and dFecha use
        /// current-culture formatting, and bTipoMovimiento prints as True or False. The detail key
        /// is read through iCveStockAlimentosDetalle, so that object has to be set before this
        /// runs.
        /// </summary>
        public override string ToString()
        {
            string salida = "";
            salida += base.ToString();
            salida +=iCveMovimientosStock+ "|";
            salida += CveNumeroUnidad + "|";
            salida += CveDelegacion + "|";
            salida += CveEsquema + "|";
            salida += CveLocalidad + "|";
            salida += cFolio + "|";
            salida += cJustificacion + "|";
            salida += iCveStockAlimentosDetalle.iCveStockAlimentosDetalle + "|";
            salida += dCantidad + "|";
            salida += dFecha + "|";
            salida += bTipoMovimiento + "|";
            return salida;
        }

        #endregion
    }
}
