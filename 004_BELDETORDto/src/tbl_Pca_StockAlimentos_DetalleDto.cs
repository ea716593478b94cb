using System;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase que contiene la informacion de la tabla: tbl_Pca_StockAlimentos_Detalle
    /// </summary>
    public class tbl_Pca_StockAlimentos_DetalleDto : Pca_LlaveUnidadDto
    {
        //las propiedades de la tabla:  
        private int icveStockAlimentosDetalle;
        /// <summary>propiedad de la clase</summary>
        public int iCveStockAlimentosDetalle { get { return icveStockAlimentosDetalle; } set { icveStockAlimentosDetalle = value; } }


        private tbl_Pca_StockAlimentosDto icveStockAlimentos;

        public tbl_Pca_StockAlimentosDto iCveStockAlimentos { get { return icveStockAlimentos; } set { icveStockAlimentos = value; } }


        private string cpresentacion;
        /// <summary>propiedad de la clase</summary>
        public string cPresentacion { get { return cpresentacion; } set { cpresentacion = value; } }


        private decimal dexistencia;
        /// <summary>propiedad de la clase</summary>
        public decimal dExistencia { get { return dexistencia; } set { dexistencia = value; } }


        //Campo que se necesita para el envio de datos desde Placa, pero en esta tabla no existe,
        //se agrego como campo "externo"
        public DateTime dFechaEntrada { get; set; }


        /// <summary>
        /// constructor por default de la clase
        /// </summary>
        public tbl_Pca_StockAlimentos_DetalleDto()
        {
            // Creates an empty nested object so ToString, which reads its key, does not throw on
            // an instance built this way.
            iCveStockAlimentos = new tbl_Pca_StockAlimentosDto();
        }
        /// <summary>
        /// constructor por parámetro para la clase
        /// </summary>
        public tbl_Pca_StockAlimentos_DetalleDto(int iCveStockAlimentosDetalle, string CveNumeroUnidad,
            string CveDelegacion, string CveEsquema, string CveLocalidad, tbl_Pca_StockAlimentosDto iCveStockAlimentos,
            string cPresentacion, decimal dExistencia, DateTime dFechaEntrada)
        {
            this.iCveStockAlimentosDetalle = iCveStockAlimentosDetalle;
            this.CveNumeroUnidad = CveNumeroUnidad;
            this.CveDelegacion = CveDelegacion;
            this.CveEsquema = CveEsquema;
            this.CveLocalidad = CveLocalidad;
            // Stored as passed; a null here makes ToString throw NullReferenceException.
            this.iCveStockAlimentos = iCveStockAlimentos;
            this.cPresentacion = cPresentacion;
            this.dExistencia = dExistencia;
            this.dFechaEntrada = dFechaEntrada;
        }
        /// <summary>
        /// constructor por copia para la clase
        /// </summary>
        public tbl_Pca_StockAlimentos_DetalleDto(tbl_Pca_StockAlimentos_DetalleDto dto)
        {
            this.iCveStockAlimentosDetalle = dto.iCveStockAlimentosDetalle;
            this.CveNumeroUnidad = dto.CveNumeroUnidad;
            this.CveDelegacion = dto.CveDelegacion;
            this.CveEsquema = dto.CveEsquema;
            this.CveLocalidad = dto.CveLocalidad;
            // The nested object is assigned as is, not passed through a copy constructor, so no
            // new nested instance is made.
            this.iCveStockAlimentos = dto.iCveStockAlimentos;
            this.cPresentacion = dto.cPresentacion;
            this.dExistencia = dto.dExistencia;
            this.dFechaEntrada = dto.dFechaEntrada;
        }

        public override string ToString()
        {
            string strWhere = "";
            // base.ToString() is object.ToString here, so the line opens with the full type name
            // of the runtime class and no '|' before the first value.
            strWhere += base.ToString();
            strWhere += this.iCveStockAlimentosDetalle + "|";
            strWhere += this.CveNumeroUnidad + "|";
            strWhere += this.CveDelegacion + "|";
            strWhere += this.CveEsquema + "|";
            strWhere += this.CveLocalidad + "|";
            // Only the nested object's key is written, not its other values.
            strWhere += this.iCveStockAlimentos.iCveStockAlimentos + "|";
            strWhere += this.cPresentacion + "|";
            strWhere += this.dExistencia + "|";
            // This is DateTime.MinValue when the default constructor was used and no date was set;
            // it is rendered in the current culture format.
            strWhere += this.dFechaEntrada + "|";
            return strWhere;
        }
    }
}
