/*
 * Lists stock items with their ingredient description for a stock type, through two stored
 * procedures that differ in parameter name and in the column names they return. Each row becomes a
 * Pca_StockAlimentosDto with a nested Pca_IngredienteDto that carries only the description. SQL
 * errors are logged and rethrown as a plain Exception with the same message.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_StockAlimentosDao : AbstractDao
    {
        private const string SP_SEARCH_STOCK_INGREDIENTES = "usp_Pca_ReadIngredientesStock";
        private const string SP_SEARCH_STOCK_INGREDIENTES_EXISTENTES = "usp_Pca_ReadIngredientesExistentesStock";

        public Pca_StockAlimentosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Maps columns by name (iCveStockAlimentos and cIngrediente). Convert.ToInt32 throws
        /// InvalidCastException if the key column is DBNull, and the SqlException handler does not
        /// catch it.
        /// </summary>
        public List<Pca_StockAlimentosDto> SEARCH_STOCK_INGREDIENTES(int iCveTipoStock)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_INGREDIENTES);
                cmd.CommandType = CommandType.StoredProcedure;
                // This NewInputParameter overload takes no SqlDbType, unlike the one used in the
                // next method.
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoStock", iCveTipoStock));

                // Only in the log text is a stock type of 0 written as null.
                sqlComand = "usp_Pca_ReadIngredientesStock @p_iCveTipoStock  = " + (iCveTipoStock == 0 ? "null" : iCveTipoStock.ToString());

                SqlDataReader sdr = cmd.ExecuteReader();
                var list = new List<Pca_StockAlimentosDto>();
                while (sdr.Read())
                {
                    var dto = new Pca_StockAlimentosDto
                    {
                        iCveStockAlimentos = Convert.ToInt32(sdr["iCveStockAlimentos"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString(sdr["cIngrediente"])
                        }
                    };
                    list.Add(dto);
                }
                sdr.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentosDao - SEARCH_STOCK_INGREDIENTES : " + sqlComand + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        public List<Pca_StockAlimentosDto> SEARCH_STOCK_INGREDIENTES_EXISTENTES(int iCveCatTipoStock)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_INGREDIENTES_EXISTENTES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iStock", SqlDbType.Int, iCveCatTipoStock));

                sqlComand = "usp_Pca_ReadIngredientesExistentesStock @p_iStock  = " + (iCveCatTipoStock == 0 ? "null" : iCveCatTipoStock.ToString());

                SqlDataReader sdr = cmd.ExecuteReader();
                var list = new List<Pca_StockAlimentosDto>();
                while (sdr.Read())
                {
                    var dto = new Pca_StockAlimentosDto
                    {
                        iCveStockAlimentos = Convert.ToInt32(sdr["CveStockAlimentos"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString(sdr["NombreIngrediente"])
                        }
                    };
                    list.Add(dto);
                }
                sdr.Close();

                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentosDao - SEARCH_STOCK_INGREDIENTES_EXISTENTES : " + sqlComand + " | Error: " + e.Message);
                // Callers get a general Exception with only the message; the SqlException type and
                // error number are not carried over.
                throw new Exception(e.Message);
            }
        }

    }
}
