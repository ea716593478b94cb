/*
 * Carries six string values, Ingrediente through Existencia, with no parsing or checks, so any
 * numeric content stays as text. The properties drop the field prefixes but read and write the
 * same six fields, and ToString prints them in declaration order.
 */
namespace BELDETOR.Dto
{
	public class StockPorIngredienteDto: AbstractDto
	{
		private string _cIngrediente="";
		private string _cRacionNino="";
		private string _cPresentacion="";
		private string _cUnidadPres="";
		private string _cCantidadN="";
        private string _cExistencia = "";

		public StockPorIngredienteDto() { }

		/// <summary>
		/// Arguments are taken in declaration order; because all six are strings, passing them out
		/// of order stores values in the wrong slots with no error.
		/// </summary>
		public StockPorIngredienteDto(string _cIngrediente,string _cRacionNino,string _cPresentacion,string _cUnidadPres,
            string _cCantidadN,string _cExistencia)
		{
			this._cIngrediente = _cIngrediente;
			this._cRacionNino = _cRacionNino;
			this._cPresentacion = _cPresentacion;
			this._cUnidadPres = _cUnidadPres;
			this._cCantidadN = _cCantidadN;
			this._cExistencia = _cExistencia;
		}

		public StockPorIngredienteDto(StockPorIngredienteDto dto)
		{
			this._cIngrediente = dto._cIngrediente;
			this._cRacionNino = dto._cRacionNino;
			this._cPresentacion = dto._cPresentacion;
			this._cUnidadPres = dto._cUnidadPres;
			this._cCantidadN = dto._cCantidadN;
			this._cExistencia = dto._cExistencia;
		}

		public string Ingrediente
		{
			get { return this._cIngrediente;}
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

		/// <summary>
		/// Reads the fields directly rather than the properties, which return the same values; six
		/// values "a" through "f" end the text with "a|b|c|d|e|f|".
		/// </summary>
		public override string ToString()
		{
			string str = "";
			str += base.ToString();
			str = str + this._cIngrediente + "|";
			str = str + this._cRacionNino + "|";
			str = str + this._cPresentacion+ "|";
			str = str + this._cUnidadPres + "|";
			str = str + this._cCantidadN + "|";
			str = str + this._cExistencia + "|";
			return str;
		}
	}
}
