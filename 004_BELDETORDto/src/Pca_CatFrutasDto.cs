/*
 * A fruit catalog entry with proportions for water and for dishes, a correction factor, a
 * unit-of-measure key, the water/dish assignment key and a deleted flag. It also holds references
 * and lists of related objects, which stay null until assigned and are left out of ToString.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatFrutasDto : AbstractDto
    {
        #region Properties
        public int iCveCatFrutas { get; set; }
        public string cDescripcion { get; set; }
        public decimal? dProporcionParaAgua { get; set; }
        public decimal? dProporcionParaPlatillo { get; set; }
        public decimal? dFactorCorreccion { get; set; }
        public int iCveAsignacionAguaPlatillo { get; set; }
        public Int16? iCveCatUnidadMedida { get; set; }
        public bool bEliminado { get; set; }
        #endregion

        #region Propiedades
        public Pca_CatAsignacionAguaPlatillo Pca_CatAsignacionAguaPlatillo { get; set; }
        public Pca_CatUnidadMedidaDto Pca_CatUnidadMedidaDto { get; set; }
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> Lista_Pca_ControlFrutasMinutaDesarrolladaDto { get; set; }
        public List<Pca_OrdenCompra_DetalleDto> Lista_Pca_OrdenCompra_DetalleDto { get; set; }
        #endregion

        #region Constructores
        public Pca_CatFrutasDto()
        {
        }
        #endregion

        #region Metodos
        /// <summary>
        /// Unset decimals and an unset unit key print as empty segments. Set decimals keep their
        /// stored scale and use the current culture's separator, so 1.50m prints as '1.50', not
        /// '1.5', where the separator is a point.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += iCveCatFrutas.ToString() + "|";
            salida += cDescripcion + "|";
            salida += dProporcionParaAgua.ToString() + "|";
            salida += dProporcionParaPlatillo.ToString() + "|";
            salida += dFactorCorreccion.ToString() + "|";
            salida += iCveAsignacionAguaPlatillo.ToString() + "|";
            salida += iCveCatUnidadMedida.ToString() + "|";
            salida += bEliminado.ToString() + "|";
            return salida;
        }
        #endregion
    }
}
