/*
 * Adds five values to a stock-detail row: a presentation unit string, needed and missing decimal
 * quantities, a number of rations, and a number of required presentations. The twelve-argument
 * constructor and the copy constructor set the inherited key and stock values through their
 * properties first, then the added ones. ToString extends base.ToString() with detail values and
 * three of the added fields.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    /// <summary>
    /// Clase extendida que contiene la informacion de la tabla: tbl_Pca_StockAlimentos_Detalle
    /// </summary>
    public class tbl_Pca_StockAlimentos_DetalleExtendedDto : tbl_Pca_StockAlimentos_DetalleDto
    {
        //propiedades adicionales al dto para manejar los datos del alimento (calculos en la interfaz)
        private string cunidadMedidaPresentacion;
        public string cUnidadMedidaPresentacion { get { return cunidadMedidaPresentacion; } set { cunidadMedidaPresentacion = value; } }


        /// <summary>
        /// Both quantities are decimal, so they keep exact base-ten digits. Nothing in this class
        /// computes them; callers set both.
        /// </summary>
        private decimal dcantidadNecesaria;
        /// <summary>propiedad de la clase</summary>
        public decimal dCantidadNecesaria { get { return dcantidadNecesaria; } set { dcantidadNecesaria = value; } }


        private decimal dcantidadFaltante;
        /// <summary>propiedad de la clase</summary>
        public decimal dCantidadFaltante { get { return dcantidadFaltante; } set { dcantidadFaltante = value; } }


        /// <summary>
        /// The rations and required presentations are set only through the setters or the copy
        /// constructor. The twelve-argument constructor leaves both at 0.
        /// </summary>
        private int inumeroRaciones;
        public int iNumeroRaciones { get { return inumeroRaciones; } set { inumeroRaciones = value; } }


        private int ipresentacionesRequeridas;
        public int iPresentacionesRequeridas { get { return ipresentacionesRequeridas; } set { ipresentacionesRequeridas = value; } }

        
        /// <summary>
        /// constructor por default de la clase
        /// </summary>
        public tbl_Pca_StockAlimentos_DetalleExtendedDto() : base() { }
        /// <summary>
        /// constructor por parámetro para la clase
        /// </summary>
        public tbl_Pca_StockAlimentos_DetalleExtendedDto(int iCveStockAlimentosDetalle, string CveNumeroUnidad,
                        string CveDelegacion, string CveEsquema, string CveLocalidad, tbl_Pca_StockAlimentosDto iCveStockAlimentos,
                        string cPresentacion, decimal dExistencia, DateTime dFechaEntrada, string cUndadMedidaPresentacion,
                        decimal dCantidadNecesaria, decimal dCantidadFaltante)
        {
            // No base(...) call is written, so the base parameterless constructor runs first. It
            // creates a fresh tbl_Pca_StockAlimentosDto, which the iCveStockAlimentos assignment
            // below then replaces with the argument.
            this.iCveStockAlimentosDetalle = iCveStockAlimentosDetalle;
            this.CveNumeroUnidad = CveNumeroUnidad;
            this.CveDelegacion = CveDelegacion;
            this.CveEsquema = CveEsquema;
            this.CveLocalidad = CveLocalidad;
            // The argument is stored as given, and it may be null. A null here makes ToString
            // throw later.
            this.iCveStockAlimentos = iCveStockAlimentos;
            this.cPresentacion = cPresentacion;
            this.dExistencia = dExistencia;
            this.dFechaEntrada = dFechaEntrada;
            this.cUnidadMedidaPresentacion = cUndadMedidaPresentacion;
            this.dCantidadNecesaria = dCantidadNecesaria;
            this.dCantidadFaltante = dCantidadFaltante;
        }
        /// <summary>
        /// constructor por copia para la clase
        /// </summary>
        public tbl_Pca_StockAlimentos_DetalleExtendedDto(tbl_Pca_StockAlimentos_DetalleExtendedDto dto)
			{
                // The base parameterless constructor runs here too, and its new stock object is
                // immediately replaced. The copy then holds the same iCveStockAlimentos reference
                // as dto, so a change made through one object is seen by the other.
                this.iCveStockAlimentosDetalle = dto.iCveStockAlimentosDetalle;
                this.CveNumeroUnidad = dto.CveNumeroUnidad;
                this.CveDelegacion = dto.CveDelegacion;
                this.CveEsquema = dto.CveEsquema;
                this.CveLocalidad = dto.CveLocalidad;
                this.iCveStockAlimentos = dto.iCveStockAlimentos;
                this.cPresentacion = dto.cPresentacion;
                this.dExistencia = dto.dExistencia;
                this.dFechaEntrada = dto.dFechaEntrada;
                this.cUnidadMedidaPresentacion = dto.cUnidadMedidaPresentacion;
                this.dCantidadNecesaria = dto.dCantidadNecesaria;
                this.dCantidadFaltante = dto.dCantidadFaltante;
                // These two values are copied here but not set by the twelve-argument constructor.
                this.iNumeroRaciones = dto.iNumeroRaciones;
                this.iPresentacionesRequeridas = dto.iPresentacionesRequeridas;
            }

        /// <summary>
        /// The output ends with the unit string and the two quantities. iNumeroRaciones and
        /// iPresentacionesRequeridas are not written.
        /// </summary>
        public override string ToString()
        {
            string strWhere = "";
            strWhere += base.ToString();
            strWhere += this.iCveStockAlimentosDetalle + "|";
            strWhere += this.CveNumeroUnidad + "|";
            strWhere += this.CveDelegacion + "|";
            strWhere += this.CveEsquema + "|";
            strWhere += this.CveLocalidad + "|";
            // Reads a member of iCveStockAlimentos, so this throws NullReferenceException when
            // that reference is null.
            strWhere += this.iCveStockAlimentos.iCveStockAlimentos + "|";
            strWhere += this.cPresentacion + "|";
            strWhere += this.dExistencia + "|";
            strWhere += this.dFechaEntrada + "|";
            strWhere += this.cUnidadMedidaPresentacion + "|";
            strWhere += this.dCantidadNecesaria + "|";
            strWhere += this.dCantidadFaltante + "|";
            return strWhere;
        }
    }
}
