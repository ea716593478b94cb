/*
 * Holds values on top of AbstractDto: a stock count, an ingredient, a requested quantity, a
 * justification, a folio, a creation date, capacity, presentation and existence texts, and an
 * accumulated flag. Apart from the stock count and the flag, all of them are strings, so
 * quantities and dates travel as text without parsing. Each value sits in a public field and is
 * also exposed by a property over that same field, so writes through either reach the same
 * storage. ToString appends all ten after the base text as '|'-ended columns.
 */
using System;

namespace BELDETOR.Dto.Placa
{
	public class tbl_Pca_ValeAlmacenExtendedDto : AbstractDto
	{
		/// <summary>
		/// These fields are public, so callers can skip the properties; both paths read and write
		/// the same value.
		/// </summary>
		public int _iStock = 0;
		public string _cIngrediente = "";
		public string _cCantidadSolicitada = "";
		public string _cJustificacion = "";
		public string _cFolio = "";
		/// <summary>
		/// The creation date is a string, and no format is enforced on it.
		/// </summary>
		public string _cFechaCreacion = "";
		public string _cCapacidad = "";
		public string _cPresentacion = "";
		public string _cExistencia = "";
		public bool _bAcumulado = false;

		public tbl_Pca_ValeAlmacenExtendedDto()
		{
		}

		/// <summary>
		/// The parameters share the fields' names, so the fields are reached through this. Every
		/// value is stored as given, nulls included.
		/// </summary>
		public tbl_Pca_ValeAlmacenExtendedDto(int _iStock, String _cIngrediente, String _cCantidadSolicitada, String _cJustificacion, string _cFolio, string _cFechaCreacion, string _cCapacidad, string _cPresentacion, string _cExistencia, bool _bAcumulado)
		{
			this._iStock = _iStock;
			this._cIngrediente = _cIngrediente;
			this._cCantidadSolicitada = _cCantidadSolicitada;
			this._cJustificacion = _cJustificacion;
			this._cFolio = _cFolio;
			this._cFechaCreacion = _cFechaCreacion;
			this._cCapacidad = _cCapacidad;
			this._cPresentacion = _cPresentacion;
			this._cExistencia = _cExistencia;
			this._bAcumulado = _bAcumulado;
		}

		/// <summary>
		/// A null dto throws NullReferenceException on the first read.
		/// </summary>
		public tbl_Pca_ValeAlmacenExtendedDto(tbl_Pca_ValeAlmacenExtendedDto dto)
		{
			this._iStock = dto._iStock;
			this._cIngrediente = dto._cIngrediente;
			this._cCantidadSolicitada = dto._cCantidadSolicitada;
			this._cJustificacion = dto._cJustificacion;
			this._cFolio = dto._cFolio;
			this._cFechaCreacion = dto._cFechaCreacion;
			this._cCapacidad = dto._cCapacidad;
			this._cPresentacion = dto._cPresentacion;
			this._cExistencia = dto._cExistencia;
			this._bAcumulado = dto._bAcumulado;
		}

		#region Propiedades - Miembros Públicos

		public System.Int32 iStock
		{
			get
			{
				return this._iStock;
			}
			set
			{
				this._iStock = value;
			}
		}

		public System.String cIngrediente
		{
			get
			{
				return this._cIngrediente;
			}
			set
			{
				this._cIngrediente = value;
			}
		}

		public System.String cCantidadSolicitada
		{
			get
			{
				return this._cCantidadSolicitada;
			}
			set
			{
				this._cCantidadSolicitada = value;
			}
		}

		public System.String cJustificacion
		{
			get
			{
				return this._cJustificacion;
			}
			set
			{
				this._cJustificacion = value;
			}
		}

		/// <summary>
		/// These are expression-bodied forms of the same pass-through getters and setters used
		/// above.
		/// </summary>
		public string cFolio { get => _cFolio; set => _cFolio = value; }
		public string cFechaCreacion { get => _cFechaCreacion; set => _cFechaCreacion = value; }
		public string cCapacidad { get => _cCapacidad; set => _cCapacidad = value; }
		public string cPresentacion { get => _cPresentacion; set => _cPresentacion = value; }
		public string cExistencia { get => _cExistencia; set => _cExistencia = value; }
		public bool bAcumulado { get => _bAcumulado; set => _bAcumulado = value; }
        #endregion
        #region Funciones - Miembros Públicos

        /// <summary>
        /// Reads the fields directly, which gives the same values as the properties. A fresh object
        /// adds "0|", then eight empty columns, then "False|", that is "0|||||||||False|".
        /// </summary>
        public override System.String ToString()
		{
			string svalue = "";
			svalue += base.ToString();
			svalue = svalue + this._iStock + '|';
			svalue = svalue + this._cIngrediente + '|';
			svalue = svalue + this._cCantidadSolicitada + '|';
			svalue = svalue + this._cJustificacion + '|';
			svalue = svalue + this._cFolio + '|';
			svalue = svalue + this._cFechaCreacion + '|';
			svalue = svalue + this._cCapacidad + '|';
			svalue = svalue + this._cPresentacion + '|';
			svalue = svalue + this._cExistencia + '|';
			svalue = svalue + this._bAcumulado + '|';
			return svalue;
		}

		#endregion
	}
}
