/*
 * Holds one record of nine values on top of BaseDto: an int key, four strings, the int
 * iCveStockAlimentos, the text sPresentacion, a decimal nExistencia and a DateTime dFechaEntrada.
 * It can be built empty, from all nine values, or as a copy of another instance. ToString writes
 * them into a pipe-delimited line after the base class's text, with the date shortened to its date
 * part.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable]
    public class Pca_StockAlimentos_DetalleDtoDSync : BaseDto
    {
        #region "Propiedades"
        public int iCveStockAlimentosDetalle { get; set; }
        
        public string sCveNumeroUnidad { get; set; }
        
        public string sCveDelegacion { get; set; }
        
        public string sCveEsquema { get; set; }
        
        public string sCveLocalidad { get; set; }
        
        public int iCveStockAlimentos { get; set; }
        
        public string sPresentacion { get; set; }
        
        /// <summary>
        /// nExistencia is a non-nullable decimal that defaults to 0. The class sets no bound on its
        /// sign.
        /// </summary>
        public decimal nExistencia { get; set; }

        /// <summary>
        /// dFechaEntrada is non-nullable, so an empty-constructed instance holds DateTime.MinValue.
        /// ToString prints that as a normal short date.
        /// </summary>
        public DateTime dFechaEntrada { get; set; }

        #endregion
        #region "Constructores"
        public Pca_StockAlimentos_DetalleDtoDSync() : base ()
        {
        }

        /// <summary>
        /// The parameters follow property order. An int CveStockAlimentos sits right after the
        /// strings, and swapping it with CveStockAlimentosDetalle would still compile.
        /// </summary>
        public Pca_StockAlimentos_DetalleDtoDSync(int CveStockAlimentosDetalle, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, int CveStockAlimentos, string Presentacion, decimal Existencia, DateTime FechaEntrada)
        {
            this.iCveStockAlimentosDetalle = CveStockAlimentosDetalle;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.iCveStockAlimentos = CveStockAlimentos;
            this.sPresentacion = Presentacion;
            this.nExistencia = Existencia;
            this.dFechaEntrada = FechaEntrada;
        }

        /// <summary>
        /// Copies each field. The values are structs or immutable strings, so the instances stay
        /// independent. A null dto throws NullReferenceException.
        /// </summary>
        public Pca_StockAlimentos_DetalleDtoDSync(Pca_StockAlimentos_DetalleDtoDSync dto)
        {
            this.iCveStockAlimentosDetalle = dto.iCveStockAlimentosDetalle;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.iCveStockAlimentos = dto.iCveStockAlimentos;
            this.sPresentacion = dto.sPresentacion;
            this.nExistencia = dto.nExistencia;
            this.dFechaEntrada = dto.dFechaEntrada;
        }
        #endregion
        #region "Metodos"
        /// <summary>
        /// Each of the nine values is followed by "|". For example, nExistencia 10m and a null
        /// sPresentacion give "…||10|date|".
        /// </summary>
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            sMensaje = sMensaje + this.iCveStockAlimentosDetalle.ToString() + "|";
            sMensaje = sMensaje + this.sCveNumeroUnidad + "|";
            sMensaje = sMensaje + this.sCveDelegacion + "|";
            sMensaje = sMensaje + this.sCveEsquema + "|";
            sMensaje = sMensaje + this.sCveLocalidad + "|";
            sMensaje = sMensaje + this.iCveStockAlimentos.ToString() + "|";
            sMensaje = sMensaje + this.sPresentacion + "|";
            sMensaje = sMensaje + this.nExistencia.ToString() + "|";
            // Only the culture's short date is written, so the time part of dFechaEntrada does not
            // appear in the text.
            sMensaje = sMensaje + this.dFechaEntrada.ToShortDateString() + "|";
            return sMensaje;
        }
        #endregion
    }
}
