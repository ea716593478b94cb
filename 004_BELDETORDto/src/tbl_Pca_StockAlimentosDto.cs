/*
 * Holds one row's key, two nested objects and two plain values, but unlike the other data objects
 * here it has no base class besides object. ToString prints only the nested iCveCatTipoStock and
 * iCveIngrediente members, not the nested objects themselves.
 */
namespace BELDETOR.Dto
{
	public class tbl_Pca_StockAlimentosDto
	{
		private int _iCveStockAlimentos;
		private tbl_Pca_CatTipoStock _iCveCatTipoStock;
		private tbl_Pca_IngredienteDto _iCveIngrediente;
		private string _cRacionNino;
		private bool _bEliminado;

		public tbl_Pca_StockAlimentosDto() { }

		public tbl_Pca_StockAlimentosDto(int _iCveStockAlimentos,tbl_Pca_CatTipoStock _iCveCatTipoStock,
			tbl_Pca_IngredienteDto _iCveIngrediente,string _cRacionNino,bool _bEliminado)
		{
			this._iCveStockAlimentos = _iCveStockAlimentos;
			this._iCveCatTipoStock = _iCveCatTipoStock;
			this._iCveIngrediente = _iCveIngrediente;
			this._cRacionNino = _cRacionNino;
			this._bEliminado = _bEliminado;
		}

		/// <summary>
		/// Copies the nested objects by assignment, so no new nested instance is created.
		/// </summary>
		public tbl_Pca_StockAlimentosDto(tbl_Pca_StockAlimentosDto dto)
		{
			this._iCveStockAlimentos = dto._iCveStockAlimentos;
			this._iCveCatTipoStock = dto._iCveCatTipoStock;
			this._iCveIngrediente = dto._iCveIngrediente;
			this._cRacionNino = dto._cRacionNino;
			this._bEliminado = dto._bEliminado;
		}

		public int iCveStockAlimentos
		{
			get { return this._iCveStockAlimentos; }
			set { this._iCveStockAlimentos = value; }
		}

		public tbl_Pca_CatTipoStock iCveCatTipoStock
		{
			get { return this._iCveCatTipoStock; }
			set { this._iCveCatTipoStock = value; }
		}

		public tbl_Pca_IngredienteDto iCveIngrediente
		{
			get { return this._iCveIngrediente; }
			set { this._iCveIngrediente = value; }
		}

		public string cRacionNino
		{
			get { return this._cRacionNino; }
			set { this._cRacionNino = value; }
		}

		public bool bEliminado
		{
			get { return this._bEliminado; }
			set { this._bEliminado = value; }
		}

		public override string ToString()
		{
			string str = "";
			// With no declared base class, base.ToString() is object.ToString and adds the full
			// type name, BELDETOR.Dto.tbl_Pca_StockAlimentosDto, before the first value.
			str += base.ToString();
			str = str + this._iCveStockAlimentos +  "|";
			// Both nested values are dereferenced here and the parameterless constructor does not
			// set them; if these nested types are classes, a null value throws
			// NullReferenceException at this line.
			str = str + this._iCveCatTipoStock.iCveCatTipoStock + "|";
			str = str + this._iCveIngrediente.iCveIngrediente + "|";
			str = str + this._cRacionNino + "|";
			str = str + this._bEliminado + "|";
			return str;
		}
	}
}
