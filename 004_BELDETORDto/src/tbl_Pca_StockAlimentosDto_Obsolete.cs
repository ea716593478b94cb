/*
 * Describes a food stock record: keys, a stock count, an existence value, an entry date, an
 * ingredient, a quantity, a presentation and its unit, a justification and a Boolean movement
 * type. Every value lives in a public field with a matching property that only reads or writes
 * that field, so callers can use either. _dCantidadAIngresar and _dPresentacion are strings, so
 * nothing here parses or checks them.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_StockAlimentosDto_Obsolete
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        public int _iCveStockAlimentos;
        public int _iStock;
        public string _cExistenciaIngrediente;
        /// <summary>
        /// With no initializer, a new instance holds DateTime's default of 01/01/0001 00:00:00, and
        /// the string fields hold null.
        /// </summary>
        public DateTime _dFechaEntrada;
        public string _cIngrediente;
        public string _dCantidadAIngresar;
        public string _dPresentacion;
        public string _cUnidadPresentacion;
        public string _cJustificacion;
        /// <summary>
        /// False is the default for a new instance, so an unset movement type looks the same as an
        /// explicit false.
        /// </summary>
        public Boolean _bTipoMovimiento;
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public tbl_Pca_StockAlimentosDto_Obsolete()
        {
        }
        
        /// <summary>
        /// Parameters share the field names, which is why every assignment needs "this." to reach
        /// the field; without it each line would assign the parameter to itself.
        /// </summary>
        public tbl_Pca_StockAlimentosDto_Obsolete(int _iCveStockAlimentos, int _iStock, string _cExistenciaIngrediente, DateTime _dFechaEntrada, string _cIngrediente, string _dCantidadAIngresar, string _dPresentacion, string _cUnidadPresentacion, string _cJustificacion, Boolean _bTipoMovimiento)
        {
            this._iCveStockAlimentos = _iCveStockAlimentos;
            this._iStock = _iStock;
            this._cExistenciaIngrediente = _cExistenciaIngrediente;
            this._dFechaEntrada = _dFechaEntrada;
            this._cIngrediente = _cIngrediente;
            this._dCantidadAIngresar = _dCantidadAIngresar;
            this._dPresentacion = _dPresentacion;
            this._cUnidadPresentacion = _cUnidadPresentacion;
            this._cJustificacion = _cJustificacion;
            this._bTipoMovimiento = _bTipoMovimiento;
        }
        
        /// <summary>
        /// All members are value types or immutable strings, so the copy is fully independent; a
        /// null dto throws NullReferenceException.
        /// </summary>
        public tbl_Pca_StockAlimentosDto_Obsolete(tbl_Pca_StockAlimentosDto_Obsolete dto)
        {
            this._iCveStockAlimentos = dto._iCveStockAlimentos;
            this._iStock = dto._iStock;
            this._cExistenciaIngrediente = dto._cExistenciaIngrediente;
            this._dFechaEntrada = dto._dFechaEntrada;
            this._cIngrediente = dto._cIngrediente;
            this._dCantidadAIngresar = dto._dCantidadAIngresar;
            this._dPresentacion = dto._dPresentacion;
            this._cUnidadPresentacion = dto._cUnidadPresentacion;
            this._cJustificacion = dto._cJustificacion;
            this._bTipoMovimiento = dto._bTipoMovimiento;
        }
        /// <summary>
        /// These properties add no logic over the public fields they wrap.
        /// </summary>
        public int iCveStockAlimentos
        {
            get { return _iCveStockAlimentos; }
            set { _iCveStockAlimentos = value; }
        }
        public int iStock
        {
            get { return _iStock; }
            set { _iStock = value; }
        }
        public string cExistenciaIngrediente
        {
            get { return _cExistenciaIngrediente; }
            set { _cExistenciaIngrediente = value; }
        }
        public DateTime dFechaEntrada
        {
            get { return _dFechaEntrada; }
            set { _dFechaEntrada = value; }
        }
        public string cIngrediente
        {
            get { return _cIngrediente; }
            set { _cIngrediente = value; }
        }
        public string dCantidadAIngresar
        {
            get { return _dCantidadAIngresar; }
            set { _dCantidadAIngresar = value; }
        }
        public string dPresentacion
        {
            get { return _dPresentacion; }
            set { _dPresentacion = value; }
        }
        public string cUnidadPresentacion
        {
            get { return _cUnidadPresentacion; }
            set { _cUnidadPresentacion = value; }
        }
        public string cJustificacion
        {
            get { return _cJustificacion; }
            set { _cJustificacion = value; }
        }
        public Boolean bTipoMovimiento
        {
            get { return _bTipoMovimiento; }
            set { _bTipoMovimiento = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // The base here is object.ToString, which returns the full type name. The line
            // therefore starts with "BELDETOR.Dto.tbl_Pca_StockAlimentosDto_Obsolete" and no "|" after
            // it. Null strings print as nothing.
            String sResultado = "";
            sResultado += base.ToString();
            sResultado += _iCveStockAlimentos + "|";
            sResultado += _iStock + "|";
            sResultado += _cExistenciaIngrediente + "|";
            // Concatenating a DateTime uses the current culture with both date and time, so a
            // default instance writes 01/01/0001 00:00:00 in that culture's form.
            sResultado += _dFechaEntrada + "|";
            sResultado += _cIngrediente + "|";
            sResultado += _dCantidadAIngresar + "|";
            sResultado += _dPresentacion + "|";
            sResultado += _cUnidadPresentacion + "|";
            sResultado += _cJustificacion + "|";
            // Booleans print as "True" or "False".
            sResultado += _bTipoMovimiento + "|";
            return sResultado;
        }
    }
}
