/*
 * Keeps a proveedor DTO and declares itself transactional. Its operation sends nothing through the
 * OrdenCompraDao it creates; it sets flagReturn to false and returns false. Only GetArgumentString
 * reads the DTO, and GetResultOperation reports the same flag.
 */
using BELDETOR.Dto;

using BELDETOR.Dao.Placa;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaSaveProveedorCmd : AbstractCmd
    {
        #region Methods


        #region Constructors
        public PlacaSaveProveedorCmd(tbl_Pca_CatProveedorDto dto)
        {
            this._dtoParam = dto;
            this.bIsEncrypted = true;
        }
        #endregion Contructors

        #region public Methods
        #endregion Overwrited Methods

        #region Getters
        #endregion

        #region Setters
        #endregion

        #region Overwrited Methods
        protected override string GetName()
        {
            return "PlacaSaveProveedorCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            // A null DTO makes this throw NullReferenceException.
            return this._dtoParam.ToString();
        }
        #endregion

        #region Private Methods
        protected override bool PerformOperation()
        {
            bool bReturn = false;
            OrdenCompraDao daoOrdenCompra = new OrdenCompraDao(sqlConnection, sqlTransaction);

            // The flag and the return value are both false on every run, whatever the DTO holds.
            this.flagReturn = false;
            bReturn = this.flagReturn;

            return bReturn;
        }
        #endregion
        #endregion Methods

        #region Attributes

        #region Private Attributes
        private tbl_Pca_CatProveedorDto _dtoParam;
        private bool flagReturn;
        #endregion
        #endregion

        #region Getters & Setters
        /// <summary>
        /// False after PerformOperation, and also false before it, since that is the default for
        /// bool.
        /// </summary>
        public bool GetResultOperation()
        {
            return this.flagReturn;
        }
        #endregion Getters & Setters
    }
}
