/*
 * Looks up detail lines for the two integer keys given to the constructor through
 * OrdenCompraDao.SEARCH_ORDEN_COMPRA_DETALLE and keeps the list for GetResultOperation. Success
 * needs only a non-null list, so an empty result still reports true.
 */
using System.Collections.Generic;

using BELDETOR.Dao.Placa;

using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaObtenerOrdenCompraDetalleGrupoAlimenticioCmd : AbstractCmd
    {
        #region Methods

        #region Constructors
        /// <summary>
        /// Neither key is range-checked, and IsValidInput accepts any values, including zero and
        /// negatives.
        /// </summary>
        public PlacaObtenerOrdenCompraDetalleGrupoAlimenticioCmd(int cveOrdenCompra, int cveCatGrupoAlimenticio)
        {
            this._cveOrdenCompraParam = cveOrdenCompra;
            this._cveCatGrupoAlimenticioParam = cveCatGrupoAlimenticio;
            this.bIsEncrypted = true;
        }
        #endregion Constructors

        #region Overwrite Methods
        protected override bool PerformOperation()
        {
            OrdenCompraDao daoOrdenCompra = new OrdenCompraDao(sqlConnection, sqlTransaction);
            this._listDtoReturn = daoOrdenCompra.SEARCH_ORDEN_COMPRA_DETALLE(this._cveOrdenCompraParam, this._cveCatGrupoAlimenticioParam);

            // False only when the DAO returns null.
            return this._listDtoReturn != null ? true : false;
        }
        #endregion Overwrite Methods

        #endregion Methods

        #region Attributes

        #region Private Attributes
        private int _cveOrdenCompraParam;
        private int _cveCatGrupoAlimenticioParam;
        private List<tbl_Pca_OrdenCompra_DetalleExtendedDto> _listDtoReturn;
        #endregion Private Attributes
        #endregion Attributes

        #region Getters & Setters

        #region Getters
        /// <summary>
        /// Null before PerformOperation runs; afterwards it is the DAO's list, possibly empty.
        /// </summary>
        public List<tbl_Pca_OrdenCompra_DetalleExtendedDto> GetResultOperation()
        {
            return this._listDtoReturn;
        }

        protected override string GetName()
        {
            return "PlacaObtenerOrdenCompraDetalleGrupoAlimenticioCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
           // Joins the keys with a pipe, so order 15 and group 3 give "15|3". Without the
           // separator, 1 and 53 would read the same.
           return this._cveOrdenCompraParam.ToString() + "|" + this._cveCatGrupoAlimenticioParam.ToString();
        }
        #endregion Getters

        #endregion Getters & Setters
    }
}
