/*
 * Holds an ingredient's name and a stock count. It has parameterless, two-value and copying
 * constructors and Stock and Ingrediente properties. ToString writes the count, then the name,
 * after the AbstractDto text.
 */
namespace BELDETOR.Dto
{
    public class IngredienteStockDto : AbstractDto
    {

        #region Campos

        /// <summary>
        /// These fields have no initializers; only the parameterless constructor sets them to 0 and
        /// "".
        /// </summary>
        private int _iStock;
        private string _cIngrediente;

        #endregion Campos

        #region Constructores

        public IngredienteStockDto()
        {
            _iStock = 0;
            _cIngrediente = "";
        }


        /// <summary>
        /// The parameters share the field names, so the this. prefix is what sends each value to
        /// the field rather than back to the parameter.
        /// </summary>
        public IngredienteStockDto(int _iStock, string _cIngrediente)
        {
            this._iStock = _iStock;
            this._cIngrediente = _cIngrediente;
        }

        public IngredienteStockDto(IngredienteStockDto dto)
        {
            this._iStock = dto._iStock;
            this._cIngrediente = dto._cIngrediente;
        }
        #endregion Constructores


        #region "Atributos"

        public int Stock
        {
            get { return this._iStock; }
            set { this._iStock = value;  }
        }

        public string Ingrediente
        {
            get { return this._cIngrediente; }
            set { this._cIngrediente = value; }
        }
        #endregion "Atributos"

        /// <summary>
        /// For example, stock 12 and "Arroz" give the base text followed by "12|Arroz|". A negative
        /// count is written as given.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this._iStock.ToString() + "|";
            resul += this._cIngrediente + "|";
            return resul;
        }
    }
}
