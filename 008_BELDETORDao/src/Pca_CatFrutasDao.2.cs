/*
 * Loads the fruta catalogue from one stored procedure called with fixed arguments, copying each
 * row by column name into a Pca_CatFrutasDto. The two proportion columns may be NULL and then
 * become null decimals, while the other columns are converted directly. A SqlException is logged
 * with the call text and replaced by a plain Exception that carries only its message.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_CatFrutasDao : AbstractDao
    {
        #region SP's

        private const string SP_READ_FRUTAS_PLACA = "usp_Pca_SearchCatFrutas";

        #endregion

        #region Constructors

        public Pca_CatFrutasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region Public Methods

        public List<Pca_CatFrutasDto> SEARCH_ALL_FRUTAS()
        {
            String lQuery = "";

            try
            {

                SqlCommand lSqlCommand = GetNewCommand(SP_READ_FRUTAS_PLACA);
                lSqlCommand.CommandType = CommandType.StoredProcedure;
                // The arguments are fixed: consulta type 1 with clave 0. The log text below
                // repeats these values by hand, so both must change together.
                lSqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 1));
                lSqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatFruta", 0));
                lQuery = "usp_Pca_SearchCatFrutas @p_iTipoConsulta = 1, @p_iCveCatFruta = 0";
                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<Pca_CatFrutasDto> lList = new List<Pca_CatFrutasDto>();
                while (lSqlDataReader.Read())
                {
                    Pca_CatFrutasDto dto = new Pca_CatFrutasDto()
                    {
                        iCveCatFrutas = Convert.ToInt32(lSqlDataReader["ClaveFruta"]),
                        cDescripcion = Convert.ToString(lSqlDataReader["Descripcion"]),
                        dProporcionParaAgua = DBNull.Value.Equals(lSqlDataReader["ProporcionParaAgua"]) ? (decimal?)null : Convert.ToDecimal(lSqlDataReader["ProporcionParaAgua"]),
                        dProporcionParaPlatillo = DBNull.Value.Equals(lSqlDataReader["ProporcionParaPlatillo"]) ? (decimal?)null : Convert.ToDecimal(lSqlDataReader["ProporcionParaPlatillo"]),
                        dFactorCorreccion = Convert.ToDecimal(lSqlDataReader["FactorCorrecion"]),
                        iCveCatUnidadMedida = Convert.ToInt16(lSqlDataReader["ClaveUnidadMedida"]),
                        iCveAsignacionAguaPlatillo = Convert.ToInt32(lSqlDataReader["ClaveAsignacionAguaPlatillo"])
                    };
                    lList.Add(dto);
                }
                lSqlDataReader.Close();
                return lList;
            }
            catch (SqlException e)
            {
                // Callers receive a plain Exception with the SQL message but lose the SqlException
                // type and error number. The log entry uses the label CatFrutasDao.
                CommonLogger.EscribeLog("CatFrutasDao - SEARCH_ALL_FRUTAS : " + lQuery + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        #endregion
    }
}
