/*
 * Holds one row of a stock-per-ingredient report: ingredient, per-child portion, presentation,
 * presentation unit, a quantity and the stock on hand. Every value is a string. Instances are
 * built empty, from six values or by copying, and ToString writes all six pipe-delimited after the
 * AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class StockPorIngredienteDto: AbstractDto
    {
        #region Campos

        /// <summary>
        /// Quantities and stock are kept as text, so no parsing or arithmetic happens here. Each
        /// field starts as "".
        /// </summary>
        private string _cIngrediente = "";
        private string _cRacionNino = "";
        private string _cPresentacion = "";
        private string _cUnidadPres = "";
        private string _cCantidadN = "";
        private string _cExistencia = "";


        #endregion Campos

        #region Constructores

        /// <summary>
        /// Repeats the initializers' empty strings. Getters return "" on a default instance.
        /// </summary>
        public StockPorIngredienteDto()
        {
            _cIngrediente = "";
            _cRacionNino = "";
            _cPresentacion = "";
            _cUnidadPres = "";
            _cCantidadN = "";
            _cExistencia = "";
        }


        /// <summary>
        /// Takes the six values in field order; swapping two string arguments compiles and silently
        /// misplaces them. Parameter names shadow the fields, hence the this. prefix.
        /// </summary>
        public StockPorIngredienteDto(string _cIngrediente, string _cRacionNino, string _cPresentacion, string _cUnidadPres, 
            string _cCantidadN, string _cExistencia)
        {
            
            this._cIngrediente = _cIngrediente ;
            this._cRacionNino = _cRacionNino;
            this._cPresentacion = _cPresentacion;
            this._cUnidadPres = _cUnidadPres;
            this._cCantidadN = _cCantidadN;
            this._cExistencia = _cExistencia;
        }

        /// <summary>
        /// Copies all six private fields from dto; strings are immutable, so the instances share no
        /// changeable state. A null dto throws NullReferenceException.
        /// </summary>
        public StockPorIngredienteDto(StockPorIngredienteDto dto)
        {
            this._cIngrediente = dto._cIngrediente;
            this._cRacionNino = dto._cRacionNino;
            this._cPresentacion = dto._cPresentacion;
            this._cUnidadPres = dto._cUnidadPres;
            this._cCantidadN = dto._cCantidadN;
            this._cExistencia = dto._cExistencia;
        }
        #endregion Constructores

        #region "Atributos"
     

        /// <summary>
        /// Public names drop the underscore-and-c prefix; each property reads and writes its field
        /// directly.
        /// </summary>
        public string Ingrediente
        {
            get { return this._cIngrediente; }
            set { this._cIngrediente = value; }
        }

        public string RacionNino
        {
            get { return this._cRacionNino; }
            set { this._cRacionNino = value; }
        }

        public string Presentacion
        {
            get { return this._cPresentacion; }
            set { this._cPresentacion = value; }
        }

        public string UnidadPres
        {
            get { return this._cUnidadPres; }
            set { this._cUnidadPres = value; }
        }

        /// <summary>
        /// Any text is accepted, including non-numeric values, since the type is string.
        /// </summary>
        public string CantidadN
        {
            get { return this._cCantidadN; }
            set { this._cCantidadN = value; }
        }

        public string Existencia
        {
            get { return this._cExistencia; }
            set { this._cExistencia = value; }
        }

        #endregion "Atributos"



        /// <summary>
        /// For example, "Arroz", "30", "1", "kg", "5" and "12" give the base text followed by
        /// "Arroz|30|1|kg|5|12|". Null values add nothing before their pipes.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this._cIngrediente + "|";
            resul += this._cRacionNino + "|";
            resul += this._cPresentacion + "|";
            resul += this._cUnidadPres + "|";
            resul += this._cCantidadN + "|";
            resul += this._cExistencia + "|";
            return resul;
        }


        
    }
}
