/*
 * Holds one detail row of twenty-seven values on top of BaseDto. It has an int key, four strings,
 * three nullable item ints, five day-named nullable dates paired with five nullable daily
 * quantities, eight plain decimals, the free-text sObservaciones, and the nullable iCveOrdenCompra
 * and iCveCatProveedor. It can be built empty, from all twenty-seven values, or as a copy of
 * another instance. ToString writes a pipe-delimited line, with empty slots for nulls. No value is
 * computed or checked here.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable]
    public class Pca_OrdenCompra_DetalleDtoSync : BaseDto
    {
        #region "Propiedades"
        public int iCveOrdenCompra_Detalle { get; set; }
        
        public string sCveNumeroUnidad { get; set; }
        
        public string sCveDelegacion { get; set; }
        
        public string sCveEsquema { get; set; }
        
        public string sCveLocalidad { get; set; }
        
        /// <summary>
        /// iCveIngrediente, iCveCatIngredienteSustitucion and iCveCatFrutas are all int?, so a row
        /// can leave any of them null. The class does not require that exactly one of them be set.
        /// </summary>
        public int? iCveIngrediente { get; set; }
        
        public int? iCveCatIngredienteSustitucion { get; set; }
        
        public int? iCveCatFrutas { get; set; }
        
        /// <summary>
        /// The Lunes-to-Viernes dates each pair with the nCantidad field of the same day name
        /// further down. ToString keeps that grouping, printing the five dates first and then the
        /// five quantities.
        /// </summary>
        public DateTime? dFechaUtilizacionLunes { get; set; }
        
        public DateTime? dFechaUtilizacionMartes { get; set; }
        
        public DateTime? dFechaUtilizacionMiercoles { get; set; }
        
        public DateTime? dFechaUtilizacionJueves { get; set; }
        
        public DateTime? dFechaUtilizacionViernes { get; set; }
        
        public decimal? nCantidadLunes { get; set; }
        
        public decimal? nCantidadMartes { get; set; }
        
        public decimal? nCantidadMiercoles { get; set; }
        
        public decimal? nCantidadJueves { get; set; }
        
        public decimal? nCantidadViernes { get; set; }
        
        /// <summary>
        /// From nCantidadTotal through nCostoTotal the decimals are non-nullable and default to 0.
        /// Nothing here derives nCantidadTotal from the daily quantities or nCostoTotal from
        /// nCostoUnitario, so callers must keep them consistent themselves.
        /// </summary>
        public decimal nCantidadTotal { get; set; }
        
        public decimal nCantidadPresentacion { get; set; }
        
        public decimal nCantidadSurtida { get; set; }
        
        public decimal nCantidadRecibida { get; set; }
        
        public decimal nCostoUnitario { get; set; }
        
        public decimal nCostoTotal { get; set; }
        
        public string sObservaciones { get; set; }
        
        /// <summary>
        /// The order link and iCveCatProveedor are nullable, unlike the non-nullable key
        /// iCveOrdenCompra_Detalle at the top.
        /// </summary>
        public int? iCveOrdenCompra { get; set; }
        
        public int? iCveCatProveedor { get; set; }
        
        #endregion
        #region "Constructores"
        public Pca_OrdenCompra_DetalleDtoSync() : base ()
        {
        }

        /// <summary>
        /// Every parameter here is non-nullable, even those feeding int?, DateTime? or decimal?
        /// properties, and each is implicitly converted to a nullable that has a value. An instance
        /// built through this constructor therefore never holds null in those fields. Use the
        /// parameterless constructor with setters, or the copy constructor, to carry nulls.
        /// </summary>
        public Pca_OrdenCompra_DetalleDtoSync(int CveOrdenCompra_Detalle, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, int CveIngrediente, int CveCatIngredienteSustitucion, int CveCatFrutas, DateTime FechaUtilizacionLunes, DateTime FechaUtilizacionMartes, DateTime FechaUtilizacionMiercoles, DateTime FechaUtilizacionJueves, DateTime FechaUtilizacionViernes, decimal CantidadLunes, decimal CantidadMartes, decimal CantidadMiercoles, decimal CantidadJueves, decimal CantidadViernes, decimal CantidadTotal, decimal CantidadPresentacion, decimal CantidadSurtida, decimal CantidadRecibida, decimal CostoUnitario, decimal CostoTotal, string Observaciones, int CveOrdenCompra, int CveCatProveedor)
        {
            this.iCveOrdenCompra_Detalle = CveOrdenCompra_Detalle;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.iCveIngrediente = CveIngrediente;
            this.iCveCatIngredienteSustitucion = CveCatIngredienteSustitucion;
            this.iCveCatFrutas = CveCatFrutas;
            this.dFechaUtilizacionLunes = FechaUtilizacionLunes;
            this.dFechaUtilizacionMartes = FechaUtilizacionMartes;
            this.dFechaUtilizacionMiercoles = FechaUtilizacionMiercoles;
            this.dFechaUtilizacionJueves = FechaUtilizacionJueves;
            this.dFechaUtilizacionViernes = FechaUtilizacionViernes;
            this.nCantidadLunes = CantidadLunes;
            this.nCantidadMartes = CantidadMartes;
            this.nCantidadMiercoles = CantidadMiercoles;
            this.nCantidadJueves = CantidadJueves;
            this.nCantidadViernes = CantidadViernes;
            this.nCantidadTotal = CantidadTotal;
            this.nCantidadPresentacion = CantidadPresentacion;
            this.nCantidadSurtida = CantidadSurtida;
            this.nCantidadRecibida = CantidadRecibida;
            this.nCostoUnitario = CostoUnitario;
            this.nCostoTotal = CostoTotal;
            this.sObservaciones = Observaciones;
            this.iCveOrdenCompra = CveOrdenCompra;
            this.iCveCatProveedor = CveCatProveedor;
        }

        /// <summary>
        /// Copies all twenty-seven fields, including nulls, unchanged. Every field is a struct, a
        /// nullable struct or a string, so the copy shares no mutable state with dto. A null dto
        /// throws NullReferenceException.
        /// </summary>
        public Pca_OrdenCompra_DetalleDtoSync(Pca_OrdenCompra_DetalleDtoSync dto)
        {
            this.iCveOrdenCompra_Detalle = dto.iCveOrdenCompra_Detalle;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.iCveIngrediente = dto.iCveIngrediente;
            this.iCveCatIngredienteSustitucion = dto.iCveCatIngredienteSustitucion;
            this.iCveCatFrutas = dto.iCveCatFrutas;
            this.dFechaUtilizacionLunes = dto.dFechaUtilizacionLunes;
            this.dFechaUtilizacionMartes = dto.dFechaUtilizacionMartes;
            this.dFechaUtilizacionMiercoles = dto.dFechaUtilizacionMiercoles;
            this.dFechaUtilizacionJueves = dto.dFechaUtilizacionJueves;
            this.dFechaUtilizacionViernes = dto.dFechaUtilizacionViernes;
            this.nCantidadLunes = dto.nCantidadLunes;
            this.nCantidadMartes = dto.nCantidadMartes;
            this.nCantidadMiercoles = dto.nCantidadMiercoles;
            this.nCantidadJueves = dto.nCantidadJueves;
            this.nCantidadViernes = dto.nCantidadViernes;
            this.nCantidadTotal = dto.nCantidadTotal;
            this.nCantidadPresentacion = dto.nCantidadPresentacion;
            this.nCantidadSurtida = dto.nCantidadSurtida;
            this.nCantidadRecibida = dto.nCantidadRecibida;
            this.nCostoUnitario = dto.nCostoUnitario;
            this.nCostoTotal = dto.nCostoTotal;
            this.sObservaciones = dto.sObservaciones;
            this.iCveOrdenCompra = dto.iCveOrdenCompra;
            this.iCveCatProveedor = dto.iCveCatProveedor;
        }
        #endregion
        #region "Metodos"
        /// <summary>
        /// Appends the twenty-seven values in declaration order, each followed by "|", after the
        /// base class's text.
        /// </summary>
        public override string ToString()
        {
            string sMensaje = "";
            sMensaje += base.ToString();
            sMensaje = sMensaje + this.iCveOrdenCompra_Detalle.ToString() + "|";
            sMensaje = sMensaje + this.sCveNumeroUnidad + "|";
            sMensaje = sMensaje + this.sCveDelegacion + "|";
            sMensaje = sMensaje + this.sCveEsquema + "|";
            sMensaje = sMensaje + this.sCveLocalidad + "|";
            sMensaje = sMensaje + this.iCveIngrediente.ToString() + "|";
            sMensaje = sMensaje + this.iCveCatIngredienteSustitucion.ToString() + "|";
            sMensaje = sMensaje + this.iCveCatFrutas.ToString() + "|";
            // Each day's date is checked with HasValue. A present date prints as the culture's
            // short date, and a null date prints nothing. For example, only Monday set gives the
            // short date followed by "|||||".
            sMensaje = sMensaje + (this.dFechaUtilizacionLunes.HasValue ? this.dFechaUtilizacionLunes.Value.ToShortDateString() : "") + "|";
            sMensaje = sMensaje + (this.dFechaUtilizacionMartes.HasValue ? this.dFechaUtilizacionMartes.Value.ToShortDateString() : "") + "|";
            sMensaje = sMensaje + (this.dFechaUtilizacionMiercoles.HasValue ? this.dFechaUtilizacionMiercoles.Value.ToShortDateString() : "") + "|";
            sMensaje = sMensaje + (this.dFechaUtilizacionJueves.HasValue ? this.dFechaUtilizacionJueves.Value.ToShortDateString() : "") + "|";
            sMensaje = sMensaje + (this.dFechaUtilizacionViernes.HasValue ? this.dFechaUtilizacionViernes.Value.ToShortDateString() : "") + "|";
            // Null daily quantities print as empty text through Nullable.ToString. A present
            // quantity prints with the current culture's decimal separator and its stored scale,
            // such as 3.00m as "3.00".
            sMensaje = sMensaje + this.nCantidadLunes.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadMartes.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadMiercoles.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadJueves.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadViernes.ToString() + "|";
            // These decimals cannot be null, so a value never set prints as "0".
            sMensaje = sMensaje + this.nCantidadTotal.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadPresentacion.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadSurtida.ToString() + "|";
            sMensaje = sMensaje + this.nCantidadRecibida.ToString() + "|";
            sMensaje = sMensaje + this.nCostoUnitario.ToString() + "|";
            sMensaje = sMensaje + this.nCostoTotal.ToString() + "|";
            // A null sObservaciones leaves an empty slot. Text containing "|" would add extra
            // separators to the line.
            sMensaje = sMensaje + this.sObservaciones + "|";
            // A null iCveOrdenCompra prints as empty text, not as 0.
            sMensaje = sMensaje + this.iCveOrdenCompra.ToString() +  "|";
            sMensaje = sMensaje + this.iCveCatProveedor.ToString() + "|";
            return sMensaje;
        }
        #endregion
    }
}
