/*
 * Holds iCveCatPlatillo, cDescripcion and bEliminado behind one-line properties; the fields have
 * no initializers, so a new instance has 0, null and false.
 */
namespace BELDETOR.Dto
{
	public class tbl_Pca_CatPlatilloDto: AbstractDto
	{
		private short _iCveCatPlatillo;
		private string _cDescripcion;
		private bool _bEliminado;

		public short iCveCatPlatillo{get{return _iCveCatPlatillo;}set{_iCveCatPlatillo = value;}}
		public string cDescripcion{get{return _cDescripcion;}set{_cDescripcion = value;}}
		public bool bEliminado{get{return _bEliminado;}set{_bEliminado = value;}}

		public tbl_Pca_CatPlatilloDto() { }

		/// <summary>
		/// Copies through the properties, which store directly into the same fields.
		/// </summary>
		public tbl_Pca_CatPlatilloDto(tbl_Pca_CatPlatilloDto dto)
		{
			this.iCveCatPlatillo = dto.iCveCatPlatillo;
			this.cDescripcion = dto.cDescripcion;
			this.bEliminado = dto.bEliminado;
		}
		
		public tbl_Pca_CatPlatilloDto(short iCveCatPlatillo,string cDescripcion,bool bEliminado)
		{
			this.iCveCatPlatillo = iCveCatPlatillo;
			this.cDescripcion = cDescripcion;
			this.bEliminado = bEliminado;
		}

		/// <summary>
		/// A null cDescripcion prints as nothing and the flag as "True" or "False", so a new
		/// instance ends with "0||False|".
		/// </summary>
		public override string ToString()
		{
			string str = "";
			str += base.ToString();
			str = str + this.iCveCatPlatillo + "|";
			str = str + this.cDescripcion + "|";
			str = str + this.bEliminado + "|";
			return str;
		}
	}
}
