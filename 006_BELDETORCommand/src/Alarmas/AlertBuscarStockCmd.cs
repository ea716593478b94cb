/*
 * Runs the food-stock alarm query and keeps the resulting detail rows. The command has no input.
 * GetArgumentString therefore returns an empty string, and PerformOperation only calls
 * SEARCH_ALARMA_STOCK_ALIMENTOS and reports whether it returned anything. GetResult exposes the
 * list.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Alarmas
{
  /// <summary>
  ///  ~Class	:  AlertBuscarStockCmd
  ///  ~file 	:  AlertBuscarStockCmd.cs
  /// </summary>
	public class AlertBuscarStockCmd : AbstractCmd
	{    
    #region Class Members
    #region Input
    /// <summary>
    /// Null until PerformOperation runs.
    /// </summary>
    List<Pca_StockAlimentos_DetalleExtendedDto> _listStock;
    #endregion

    #region Output
    #endregion
    #endregion

    #region Public Methods
    public AlertBuscarStockCmd()
    {
        bIsEncrypted = true;
    }
    #endregion

    #region Protected Methods
    protected override string GetName()
    {
        return "AlertBuscarStockCmd";
    }

    protected override string GetArgumentString()
    {
        // There is no input to describe, so the argument string is empty.
        return "";
    }
    /// <summary>
    /// Retorna si el se debe de hacer transaccional
    /// </summary>
    /// <returns></returns>
    protected override bool IsTransactional()
    {
        return false;
    }

    protected override bool IsValidInput()
    {
        return true;
    }

    protected override bool PerformOperation()
    {
        bool result = false;

        Pca_StockAlimentos_DetalleDao _dao = new Pca_StockAlimentos_DetalleDao(sqlConnection, sqlTransaction);

        // Se somete la consulta
        this._listStock = _dao.SEARCH_ALARMA_STOCK_ALIMENTOS();

        // The result stays false for an empty list.
        if(this._listStock.Count > 0)
            result = true;

        return result;
    }

    #endregion

    #region Internal Methods


    #endregion

    #region Private Methods

    /// <summary>
    /// Returns the stock rows from the last PerformOperation.
    /// </summary>
    public List<Pca_StockAlimentos_DetalleExtendedDto> GetResult()
    {
        return _listStock;
    }
    #endregion

  }
}
