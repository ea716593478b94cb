/*
 * Pairs an Int32 stock count with an ingredient string, exposed as Stock and Ingrediente, and
 * prints both after the base text.
 */
using System;

namespace BELDETOR.Dto
{
    public class IngredienteStockDto : AbstractDto
    {
        /// <summary>
        /// Zero-arg constructor
        /// </summary>
        public IngredienteStockDto() { }

        /// <summary>
        /// The parameters share the fields' names, so "this." is what targets the fields. Without
        /// it, each line would assign a parameter to itself and the object would keep 0 and "".
        /// </summary>
        public IngredienteStockDto( Int32 _iStock, String _cIngrediente) 
        {
           this._iStock 			= _iStock;
           this._cIngrediente 			= _cIngrediente;
        }
	
        public IngredienteStockDto( IngredienteStockDto dto ) {
           this._iStock 			= dto._iStock;
           this._cIngrediente 			= dto._cIngrediente;
        }

        /// <summary>
        /// Gets the value of iStock
        /// </summary>
        public Int32 Stock {
            get { return _iStock; }
            set { _iStock = value; }
        }

        /// <summary>
        /// Gets the value of cIngrediente
        /// </summary>
        public string Ingrediente {
            get { return _cIngrediente; }
            set { _cIngrediente = value; }
        }

        /// <summary>
        /// Example: stock 5 and ingredient X add "5|X|".
        /// </summary>
        public override String ToString()
        {
            String cadena = "";

            cadena += base.ToString();
            cadena += this._iStock + "|";
            cadena += this._cIngrediente + "|";
            return cadena;
        }

		private Int32 _iStock = 0;
		private string _cIngrediente = "";
    }
}
