/*
 * Extends the order header with one detail line: ingredient, fruit and supplier codes, the Lunes
 * to Viernes dates and quantities, totals, costs and observations. It declares its own private
 * _iCveOrdenCompra and an int? iCveOrdenCompra that hides the inherited long one. An instance
 * therefore holds two separate order keys: code typed as the base class reads the long, and code
 * typed as this class reads the int?. The copy constructor runs the base copy first, then copies
 * every detail field, and ToString appends the detail values to the base line.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_OrdenCompra_DetalleDto : tbl_Pca_OrdenCompraDto
    {
        /// <summary>
        /// The fields have no initializers, so nullable fields start null, plain decimals and
        /// _iCveOrdenCompra_Detalle start at 0, and _cObservaciones starts null.
        /// </summary>
        private long _iCveOrdenCompra_Detalle;
        private int? _iCveIngrediente;
        private int? _iCveCatIngredienteSustitucion;
        private int? _iCveCatFrutas;
        private DateTime? _dFechaUtilizacionLunes;
        private DateTime? _dFechaUtilizacionMartes;
        private DateTime? _dFechaUtilizacionMiercoles;
        private DateTime? _dFechaUtilizacionJueves;
        private DateTime? _dFechaUtilizacionViernes;
        private decimal? _dCantidadLunes;
        private decimal? _dCantidadMartes;
        private decimal? _dCantidadMiercoles;
        private decimal? _dCantidadJueves;
        private decimal? _dCantidadViernes;
        private decimal _dCantidadTotal;
        private decimal _dCantidadPresentacion;
        private decimal _dCantidadSurtida;
        private decimal _dCantidadRecibida;
        private decimal _dCostoUnitario;
        private decimal _dCostoTotal;
        private string _cObservaciones;
        private int? _iCveOrdenCompra;
        private int? _iCveCatProveedor;

        public tbl_Pca_OrdenCompra_DetalleDto()
        {
        }
        //copy constructor
        public tbl_Pca_OrdenCompra_DetalleDto(tbl_Pca_OrdenCompra_DetalleDto dto) : base(dto)
        {
            // The base copy constructor runs first and copies the header fields, the long key
            // included. Inside this class iCveOrdenCompra is the int? property; _iCveOrdenCompra
            // receives the same value again at the end.
            this.iCveOrdenCompra = dto.iCveOrdenCompra;
            // These four inherited values were already set by base(dto), and the properties are
            // plain accessors, so assigning them again stores the same values.
            this.dFechaElaboracion = dto.dFechaElaboracion;
            this.dFechaSurtido = dto.dFechaSurtido;
            this.iCveOpcionSurtido = dto.iCveOpcionSurtido;
            this.bOrdenCerrada = dto.bOrdenCerrada;
            // Private fields of dto can be read here because C# grants private access per type,
            // not per instance.
            this._iCveOrdenCompra_Detalle  = dto._iCveOrdenCompra_Detalle ;
            this._iCveIngrediente  = dto._iCveIngrediente ;
            this._iCveCatIngredienteSustitucion = dto._iCveCatIngredienteSustitucion;
            this._iCveCatFrutas = dto._iCveCatFrutas;
            this._dFechaUtilizacionLunes = dto._dFechaUtilizacionLunes;
            this._dFechaUtilizacionMartes = dto._dFechaUtilizacionMartes;
            this._dFechaUtilizacionMiercoles = dto._dFechaUtilizacionMiercoles;
            this._dFechaUtilizacionJueves = dto._dFechaUtilizacionJueves;
            this._dFechaUtilizacionViernes = dto._dFechaUtilizacionViernes;
            this._dCantidadLunes = dto._dCantidadLunes;
            this._dCantidadMartes = dto._dCantidadMartes;
            this._dCantidadMiercoles = dto._dCantidadMiercoles;
            this._dCantidadJueves = dto._dCantidadJueves;
            this._dCantidadViernes = dto._dCantidadViernes;
            // Values are copied as stored. Nothing in this class derives dCantidadTotal from the
            // daily amounts or dCostoTotal from dCostoUnitario, so a caller that changes
            // quantities must update the totals itself.
            this._dCantidadTotal = dto._dCantidadTotal;
            this._dCantidadPresentacion = dto._dCantidadPresentacion;
            this._dCantidadSurtida = dto._dCantidadSurtida;
            this._dCantidadRecibida = dto._dCantidadRecibida;
            this._dCostoUnitario = dto._dCostoUnitario;
            this._dCostoTotal = dto._dCostoTotal;
            this._cObservaciones = dto._cObservaciones;
            this._iCveOrdenCompra = dto._iCveOrdenCompra;
            this._iCveCatProveedor = dto._iCveCatProveedor;
        }

        public long iCveOrdenCompra_Detalle
        {
            get { return _iCveOrdenCompra_Detalle; }
            set { _iCveOrdenCompra_Detalle = value; }
        }
        public int? iCveIngrediente
        {
            get { return _iCveIngrediente; }
            set { _iCveIngrediente = value; }
        }
        public int? iCveCatIngredienteSustitucion
        {
            get { return _iCveCatIngredienteSustitucion; }
            set { _iCveCatIngredienteSustitucion = value; }
        }
        public int? iCveCatFrutas
        {
            get { return _iCveCatFrutas; }
            set { _iCveCatFrutas = value; }
        }
        public DateTime? dFechaUtilizacionLunes
        {
            get { return _dFechaUtilizacionLunes; }
            set { _dFechaUtilizacionLunes = value; }
        }
        public DateTime? dFechaUtilizacionMartes
        {
            get { return _dFechaUtilizacionMartes; }
            set { _dFechaUtilizacionMartes = value; }
        }
        public DateTime? dFechaUtilizacionMiercoles
        {
            get { return _dFechaUtilizacionMiercoles; }
            set { _dFechaUtilizacionMiercoles = value; }
        }
        public DateTime? dFechaUtilizacionJueves
        {
            get { return _dFechaUtilizacionJueves; }
            set { _dFechaUtilizacionJueves = value; }
        }
        public DateTime? dFechaUtilizacionViernes
        {
            get { return _dFechaUtilizacionViernes; }
            set { _dFechaUtilizacionViernes = value; }
        }
        public decimal? dCantidadLunes
        {
            get { return _dCantidadLunes; }
            set { _dCantidadLunes = value; }
        }
        public decimal? dCantidadMartes
        {
            get { return _dCantidadMartes; }
            set { _dCantidadMartes = value; }
        }
        public decimal? dCantidadMiercoles
        {
            get { return _dCantidadMiercoles; }
            set { _dCantidadMiercoles = value; }
        }
        public decimal? dCantidadJueves
        {
            get { return _dCantidadJueves; }
            set { _dCantidadJueves = value; }
        }
        public decimal? dCantidadViernes
        {
            get { return _dCantidadViernes; }
            set { _dCantidadViernes = value; }
        }
        /// <summary>
        /// Unlike the Lunes to Viernes amounts, the total is non-nullable, so it reads 0 rather
        /// than null until set.
        /// </summary>
        public decimal dCantidadTotal
        {
            get { return _dCantidadTotal; }
            set { _dCantidadTotal = value; }
        }
        public decimal dCantidadPresentacion
        {
            get { return _dCantidadPresentacion; }
            set { _dCantidadPresentacion = value; }
        }
        public decimal dCantidadSurtida
        {
            get { return _dCantidadSurtida; }
            set { _dCantidadSurtida = value; }
        }
        public decimal dCantidadRecibida
        {
            get { return _dCantidadRecibida; }
            set { _dCantidadRecibida = value; }
        }
        public decimal dCostoUnitario
        {
            get { return _dCostoUnitario; }
            set { _dCostoUnitario = value; }
        }
        public decimal dCostoTotal
        {
            get { return _dCostoTotal; }
            set { _dCostoTotal = value; }
        }
        public string cObservaciones
        {
            get { return _cObservaciones; }
            set { _cObservaciones = value; }
        }
        /// <summary>
        /// Hides the inherited long iCveOrdenCompra with separate storage. Setting one key leaves
        /// the other unchanged, and casting to tbl_Pca_OrdenCompraDto changes which of the two is
        /// read.
        /// </summary>
        public int? iCveOrdenCompra
        {
            get { return _iCveOrdenCompra; }
            set { _iCveOrdenCompra = value; }
        }
        public int? iCveCatProveedor
        {
            get { return _iCveCatProveedor; }
            set { _iCveCatProveedor = value; }
        }

        public override string ToString()
        {
            string s = "";
            // base.ToString() already emits the header, including the long key. The lines after it
            // add the int? key and repeat the four header values. Example: a long key of 7 and a
            // null int? key give "7|" inside the base text and then an empty "|" slot.
            s += base.ToString() ;
            s += this.iCveOrdenCompra + "|" ;
            s += this.dFechaElaboracion + "|" ;
            s += this.dFechaSurtido + "|" ;
            s += this.iCveOpcionSurtido + "|" ;
            s += this.bOrdenCerrada + "|" ;
            s += this._iCveOrdenCompra_Detalle + "|" ;
            s += this._iCveIngrediente + "|";
            s += this._iCveCatIngredienteSustitucion + "|" ;
            s += this._iCveCatFrutas + "|" ;
            s += this._dFechaUtilizacionLunes  + "|" ;
            s += this._dFechaUtilizacionMartes  + "|";
            s += this._dFechaUtilizacionMiercoles + "|" ;
            s += this._dFechaUtilizacionJueves + "|" ;
            s += this._dFechaUtilizacionViernes + "|" ;
            s += this._dCantidadLunes + "|";
            s += this._dCantidadMartes + "|" ;
            s += this._dCantidadMiercoles + "|" ;
            s += this._dCantidadJueves + "|";
            s += this._dCantidadViernes + "|" ;
            s += this._dCantidadTotal + "|" ;
            s += this._dCantidadPresentacion + "|";
            s += this._dCantidadSurtida + "|";
            s += this._dCantidadRecibida + "|";
            s += this._dCostoUnitario + "|" ;
            s += this._dCostoTotal + "|" ;
            // Unlike every other value, observations get no trailing pipe. The line ends with the
            // observation text, or, when it is null, with the "|" left by the cost total.
            s += this._cObservaciones;
            return s;
        }
    }
}
