/*
 * Reads stock entries with their ingredient descriptions for one stock type, using two stored
 * procedures that return different column names. Each row becomes a Pca_StockAlimentosDto with a
 * nested Pca_IngredienteDto that holds only the description. A SqlException is logged with the
 * call text and replaced by a plain Exception carrying its message.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_StockAlimentosDao : AbstractDao
    {
        #region Nombres Stored Procedure
        private const string SP_SEARCH_STOCK_INGREDIENTES = "usp_Pca_ReadIngredientesStock";
        private const string SP_SEARCH_STOCK_INGREDIENTES_EXISTENTES = "usp_Pca_ReadIngredientesExistentesStock";
        #endregion
        #region Constructor
        public Pca_StockAlimentosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }
        #endregion

        #region "Metodos Consulta"

        #region Métodos Leer/Consultar
        /// <summary>
        /// Reads the entries for stock type iCveTipoStock. The rows must have iCveStockAlimentos
        /// and cIngrediente columns, which are looked up by name.
        /// </summary>
        public List<Pca_StockAlimentosDto> SEARCH_STOCK_INGREDIENTES(int iCveTipoStock)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_INGREDIENTES);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoStock", iCveTipoStock));
                // The log text prints 0 as null, but the parameter still carries 0. For example, 3
                // logs '@p_iCveTipoStock  = 3', while 0 logs '= null' and sends 0.
                _sQuery = "usp_Pca_ReadIngredientesStock @p_iCveTipoStock  = " +
                    (iCveTipoStock == 0 ? "null" : iCveTipoStock.ToString());

                #endregion

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_StockAlimentosDto> lstPca_StockAlimentosDto = new List<Pca_StockAlimentosDto>();
                while (dr.Read())
                {
                    // Convert.ToInt32 throws InvalidCastException on DBNull and OverflowException
                    // beyond the Int32 range, while Convert.ToString turns DBNull into an empty
                    // description. The conversion errors are not SqlExceptions, so they skip the
                    // log.
                    Pca_StockAlimentosDto dto = new Pca_StockAlimentosDto
                    {
                        iCveStockAlimentos = Convert.ToInt32(dr["iCveStockAlimentos"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString(dr["cIngrediente"])
                        }
                    };
                    lstPca_StockAlimentosDto.Add(dto);
                }
                dr.Close();
                return lstPca_StockAlimentosDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentosDao - SEARCH_STOCK_INGREDIENTES" + " : " + _sQuery + " | Error: " + ex.Message);
                // Wrapping the error in a plain Exception keeps only the message, so callers
                // catching SqlException will not see this error.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Se obtiene el listado de ingredientes existentes en Stock_Alimentos
        /// </summary>
        /// <param name="iCveCatTipoStock">iCveCatTipoStock</param>        
        /// <returns>Lista de Dtos</returns>
        public List<Pca_StockAlimentosDto> SEARCH_STOCK_INGREDIENTES_EXISTENTES(int iCveCatTipoStock)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_INGREDIENTES_EXISTENTES);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                // The argument goes to a procedure parameter named @p_iStock, and the log text
                // follows the same 0-as-null rule.
                cmd.Parameters.Add(NewInputParameter("@p_iStock", System.Data.SqlDbType.Int, iCveCatTipoStock));
                _sQuery = "usp_Pca_ReadIngredientesExistentesStock @p_iStock  = " +
                    (iCveCatTipoStock == 0 ? "null" : iCveCatTipoStock.ToString());

                #endregion

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_StockAlimentosDto> lstPca_StockAlimentosDto = new List<Pca_StockAlimentosDto>();
                while (dr.Read())
                {
                    // This procedure names its columns CveStockAlimentos and NombreIngrediente, so
                    // the two methods cannot share one row mapping.
                    Pca_StockAlimentosDto dto = new Pca_StockAlimentosDto
                    {
                        iCveStockAlimentos = Convert.ToInt32(dr["CveStockAlimentos"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString(dr["NombreIngrediente"])
                        }
                    };
                    lstPca_StockAlimentosDto.Add(dto);
                }
                dr.Close();
                return lstPca_StockAlimentosDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentosDao - SEARCH_STOCK_INGREDIENTES_EXISTENTES" + " : " + _sQuery + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }
        #endregion
        #endregion //Fin Metodos Consulta
    }
}
