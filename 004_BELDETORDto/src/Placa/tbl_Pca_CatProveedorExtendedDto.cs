namespace BELDETOR.Dto.Placa
{
    public class tbl_Pca_CatProveedorExtendedDto : tbl_Pca_CatProveedorDto
    {
        #region atributos
        /// <summary>
        /// iConsecutivo takes no part in Equals or GetHashCode, so instances differing only here
        /// are equal.
        /// </summary>
        private int iconsecutivo;
        /// <summary>propiedad de la clase</summary>
        public int iConsecutivo { get { return iconsecutivo; } set { iconsecutivo = value; } }
        #endregion

        /// <summary>
        /// constructor por defalut de la clase
        /// </summary>
        public tbl_Pca_CatProveedorExtendedDto() : base(){ }

    }
}
