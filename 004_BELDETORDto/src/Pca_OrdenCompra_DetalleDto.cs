/*
 * Holds one purchase-order line: location keys, nullable keys for an ingredient, a substitution
 * ingredient or a fruit, and Monday-to-Friday use dates and quantities. It also holds totals,
 * costs, notes, nullable order and supplier keys, a send flag, and optional references to the
 * related records. ToString writes every scalar field, pipe-delimited, after the AbstractDto text.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_OrdenCompra_DetalleDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveOrdenCompra_Detalle { get; set; }
        public string CveNumeroUnidad { get; set; }
        public string CveDelegacion { get; set; }
        public string CveEsquema { get; set; }
        public string CveLocalidad { get; set; }
        /// <summary>
        /// All three item keys are nullable and independent. The class does not require exactly one
        /// of them to be set.
        /// </summary>
        public int? iCveIngrediente { get; set; }
        public int? iCveCatIngredienteSustitucion { get; set; }
        public int? iCveCatFrutas { get; set; }
        /// <summary>
        /// Each weekday has a nullable date and a matching nullable quantity below. A day can be
        /// left null without affecting the others.
        /// </summary>
        public DateTime? dFechaUtilizacionLunes { get; set; }
        public DateTime? dFechaUtilizacionMartes { get; set; }
        public DateTime? dFechaUtilizacionMiercoles { get; set; }
        public DateTime? dFechaUtilizacionJueves { get; set; }
        public DateTime? dFechaUtilizacionViernes { get; set; }
        public decimal? dCantidadLunes { get; set; }
        public decimal? dCantidadMartes { get; set; }
        public decimal? dCantidadMiercoles { get; set; }
        public decimal? dCantidadJueves { get; set; }
        public decimal? dCantidadViernes { get; set; }
        /// <summary>
        /// Stored as set, not computed. For example, quantities 2.5 on Monday and 1 on Tuesday
        /// leave dCantidadTotal at whatever a caller assigned.
        /// </summary>
        public decimal dCantidadTotal { get; set; }
        public decimal dCantidadPresentacion { get; set; }
        public decimal dCantidadSurtida { get; set; }
        public decimal dCantidadRecibida { get; set; }
        /// <summary>
        /// dCostoTotal is likewise independent of dCostoUnitario and the quantities; no code here
        /// multiplies them.
        /// </summary>
        public decimal dCostoUnitario { get; set; }
        public decimal dCostoTotal { get; set; }
        public string cObservaciones { get; set; }
        /// <summary>
        /// Nullable here, while Pca_OrdenCompraDto's own key is a plain int, so a line can exist
        /// without an order key.
        /// </summary>
        public int? iCveOrdenCompra { get; set; }
        public int? iCveCatProveedor { get; set; }
        public bool bEnviar { get; set; }


        /// <summary>
        /// These references are null on a new instance and are not kept in step with the nullable
        /// keys above.
        /// </summary>
        public Pca_IngredienteDto Pca_IngredienteDto { get; set; }

        public Pca_CatIngredienteSustitucionDto Pca_CatIngredienteSustitucionDto { get; set; }

        public Pca_CatFrutasDto Pca_CatFrutasDto { get; set; }

        public Pca_OrdenCompraDto Pca_OrdenCompraDto { get; set; }

        public Pca_CatProveedorDto Pca_CatProveedorDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_OrdenCompra_DetalleDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// Nullable values with no value print as "", so an unset Tuesday quantity gives an empty
        /// segment such as "||". Set dates and decimals follow the current culture.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveOrdenCompra_Detalle.ToString() + "|";
            resul += this.CveNumeroUnidad + "|";
            resul += this.CveDelegacion + "|";
            resul += this.CveEsquema + "|";
            resul += this.CveLocalidad + "|";
            resul += this.iCveIngrediente.ToString() + "|";
            resul += this.iCveCatIngredienteSustitucion.ToString() + "|";
            resul += this.iCveCatFrutas.ToString() + "|";
            resul += this.dFechaUtilizacionLunes.ToString() + "|";
            resul += this.dFechaUtilizacionMartes.ToString() + "|";
            resul += this.dFechaUtilizacionMiercoles.ToString() + "|";
            resul += this.dFechaUtilizacionJueves.ToString() + "|";
            resul += this.dFechaUtilizacionViernes.ToString() + "|";
            resul += this.dCantidadLunes.ToString() + "|";
            resul += this.dCantidadMartes.ToString() + "|";
            resul += this.dCantidadMiercoles.ToString() + "|";
            resul += this.dCantidadJueves.ToString() + "|";
            resul += this.dCantidadViernes.ToString() + "|";
            resul += this.dCantidadTotal.ToString() + "|";
            resul += this.dCantidadPresentacion.ToString() + "|";
            resul += this.dCantidadSurtida.ToString() + "|";
            resul += this.dCantidadRecibida.ToString() + "|";
            resul += this.dCostoUnitario.ToString() + "|";
            resul += this.dCostoTotal.ToString() + "|";
            resul += this.cObservaciones + "|";
            resul += this.iCveOrdenCompra.ToString() + "|";
            resul += this.iCveCatProveedor.ToString() + "|";
            resul += this.bEnviar.ToString() + "|";
            return resul;
        }
    }
}
