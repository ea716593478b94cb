namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase DTO de tbl_Pca_CatTipoStock.
    /// </summary>
    public class tbl_Pca_CatTipoStock
    {
        #region Atributos

        /// <summary>
        /// Atributos del objeto DTO
        /// </summary>
        private int icveCatTipoStock = 0;
        private string cdescripcion = "";
        private bool beliminado = false;

        #endregion
        #region Métodos
        /// <summary>
        /// Get y Set de los atributos del objeto.
        /// </summary>
        public int iCveCatTipoStock { get => icveCatTipoStock; set => icveCatTipoStock = value;}
        public string cDescripcion{ get => cdescripcion; set => cdescripcion = value; }
        public bool bEliminado{ get => beliminado; set => beliminado = value; }
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public tbl_Pca_CatTipoStock()
        {
        }
        /// <summary>
        /// Constructor por parámetros.
        /// </summary>
        public tbl_Pca_CatTipoStock(int iCveCatTipoStock,string cDescripcion, bool bEliminado)
        {
            // Assigns through the properties. They only set the backing fields, so this equals
            // direct assignment.
            this.iCveCatTipoStock = iCveCatTipoStock;
            this.cDescripcion = cDescripcion;
            this.bEliminado = bEliminado;
        }

        /// <summary>
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto inicial.</param>
        public tbl_Pca_CatTipoStock(tbl_Pca_CatTipoStock dto)
        {
            // All three members are values or immutable strings, so the copy is independent.
            iCveCatTipoStock = dto.iCveCatTipoStock;
            cDescripcion = dto.cDescripcion;
            bEliminado = dto.bEliminado;
        }

        #endregion
        #region ToString
        /// <summary>
        /// Método ToString del DTO
        /// </summary>
        /// <returns>DTO tbl_Pca_CatTipoStock como cadena</returns>
        public override string ToString()
        {
            var s = "";
            // The class derives only from object, so base.ToString() yields the full type name,
            // followed directly by the clave. For example, clave 3, description "D", not deleted
            // gives "BELDETOR.Dto.tbl_Pca_CatTipoStock3|D|False|".
            s += base.ToString();
            s = s + iCveCatTipoStock + "|";
            s = s + cDescripcion + "|";
            s = s + bEliminado + "|";
            return s;
        }

        #endregion
    }
}
