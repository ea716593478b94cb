/*
 * Holds one line of a stock report: an integer stock key, seven text columns such as regimen,
 * ingrediente, existencia and diferencia, and three integer Stock1 to Stock3 values. Instances are
 * built empty, from all eleven values, or as a copy. They are read and written through prefix-free
 * properties and printed by ToString as a pipe-delimited line after the base text.
 */
namespace BELDETOR.Dto.Placa
{
    public class tbl_Pca_StockAlimentosReporteDto : AbstractDto
    {
        #region Atributos
        private int _iStock = 0;
        private string _cRegimen = "";
        private string _cIngrediente = "";
        private string _cPresentacion = "";
        private string _cCapacidad = "";
        /// <summary>
        /// Existencia and diferencia are kept as text, so no arithmetic between them happens here.
        /// </summary>
        private string _cControlExistencia = "";
        private string _cExistencia = "";
        private string _cDiferencia = "";
        /// <summary>
        /// Despite the _b prefix these are int, not bool, and start at 0.
        /// </summary>
        private int _bStock1 = 0;
        private int _bStock2 = 0;
        private int _bStock3 = 0;

        #endregion

        #region Constructores
        public tbl_Pca_StockAlimentosReporteDto()
        {

        }

        /// <summary>
        /// The parameters share the field names, so the this. qualifier is what directs each value
        /// to its field. Without it, each line would assign the parameter to itself and leave the
        /// field at its initializer.
        /// </summary>
        public tbl_Pca_StockAlimentosReporteDto(int _iStock, string _cRegimen, string _cIngrediente, string _cPresentacion, string _cCapacidad, string _cControlExistencia, string _cExistencia, string _cDiferencia, int _bStock1, int _bStock2, int _bStock3)
        {
         
            this._iStock = _iStock;
            this._cRegimen = _cRegimen;
            this._cIngrediente = _cIngrediente;
            this._cPresentacion = _cPresentacion;
            this._cCapacidad = _cCapacidad;
            this._cControlExistencia = _cControlExistencia;
            this._cExistencia = _cExistencia;
            this._cDiferencia = _cDiferencia;
            this._bStock1 = _bStock1;
            this._bStock2 = _bStock2;
            this._bStock3 = _bStock3;
        }

        /// <summary>
        /// Reads the source's private fields; a null dto throws NullReferenceException before any
        /// field is set.
        /// </summary>
        public tbl_Pca_StockAlimentosReporteDto(tbl_Pca_StockAlimentosReporteDto dto)
        {
           
            this._iStock = dto._iStock;
            this._cRegimen = dto._cRegimen;
            this._cIngrediente = dto._cIngrediente;
            this._cPresentacion = dto._cPresentacion;
            this._cCapacidad = dto._cCapacidad;
            this._cControlExistencia = dto._cControlExistencia;
            this._cExistencia = dto._cExistencia;
            this._cDiferencia = dto._cDiferencia;
            this._bStock1 = dto._bStock1;
            this._bStock2 = dto._bStock2;
            this._bStock3 = dto._bStock3;
        }
        #endregion

        #region Accesadores
        /// <summary>
        /// The properties drop the underscore and type prefix, so Stock maps to _iStock, and Stock1
        /// to Stock3 map to _bStock1 to _bStock3.
        /// </summary>
        public int Stock
        {
            get { return _iStock; }
            set { _iStock = value; }
        }

        public string Regimen
        {
            get { return _cRegimen; }
            set { _cRegimen = value; }
        }

        public string Ingrediente
        {
            get { return _cIngrediente; }
            set { _cIngrediente = value; }
        }

        public string Presentacion
        {
            get { return _cPresentacion; }
            set { _cPresentacion = value; }
        }

        public string Capacidad
        {
            get { return _cCapacidad; }
            set { _cCapacidad = value; }
        }

        public string ControlExistencia
        {
            get { return _cControlExistencia; }
            set { _cControlExistencia = value; }
        }

        public string Existencia
        {
            get { return _cExistencia; }
            set { _cExistencia = value; }
        }

        public string Diferencia
        {
            get { return _cDiferencia; }
            set { _cDiferencia = value; }
        }

        public int Stock1
        {
            get { return _bStock1; }
            set { _bStock1 = value; }
        }

        public int Stock2
        {
            get { return _bStock2; }
            set { _bStock2 = value; }
        }

        public int Stock3
        {
            get { return _bStock3; }
            set { _bStock3 = value; }
        }
        #endregion

        #region Metodos Propios
        /// <summary>
        /// Reads the fields directly rather than the properties and writes eleven values after the
        /// base text, each followed by a pipe. A fresh instance gives "0|", then seven empty
        /// columns as seven pipes, then "0|0|0|", that is "0||||||||0|0|0|".
        /// </summary>
        public override string ToString()
        {
            string salida = "";
            salida += base.ToString();
            salida += _iStock + "|";
            salida += _cRegimen + "|";
            salida += _cIngrediente + "|";
            salida += _cPresentacion + "|";
            salida += _cCapacidad + "|";
            salida += _cControlExistencia + "|";
            salida += _cExistencia + "|";
            salida += _cDiferencia + "|";
            salida += _bStock1 + "|";
            salida += _bStock2 + "|";
            salida += _bStock3 + "|";
            return salida;
        }

        #endregion
    }
}
