/*
 * Loads the fruit catalog from usp_Pca_SearchCatFrutas with fixed arguments and maps each row by
 * column name into a Pca_CatFrutasDto. A SqlException is logged and replaced with a plain
 * Exception carrying only its message.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_CatFrutasDao : AbstractDao
    {

        private const string SP_READ_FRUTAS_PLACA = "usp_Pca_SearchCatFrutas";

        public Pca_CatFrutasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Returns every fruit row the procedure yields; no rows gives an empty list.
        /// </summary>
        public List<Pca_CatFrutasDto> SEARCH_ALL_FRUTAS()
        {
            String sSQL = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_FRUTAS_PLACA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Query type 1 with fruit key 0 is the fixed pair this method sends; the log text
                // below repeats those same values.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 1));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatFruta", 0));

                sSQL = "usp_Pca_SearchCatFrutas @p_iTipoConsulta = 1, @p_iCveCatFruta = 0";

                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<Pca_CatFrutasDto> lstPca_CatFrutasDtos = new List<Pca_CatFrutasDto>();

                while (dataReader.Read())
                {
                    // Only the two proportion columns accept DBNull and become null decimals;
                    // DBNull in any other column makes Convert throw InvalidCastException, which
                    // the SqlException handler does not catch. Column names are matched exactly as
                    // written, including FactorCorrecion.
                    Pca_CatFrutasDto oPca_CatFrutasDto =
                        new Pca_CatFrutasDto
                        {
                            iCveCatFrutas = Convert.ToInt32(dataReader["ClaveFruta"]),
                            cDescripcion = Convert.ToString(dataReader["Descripcion"]),
                            dProporcionParaAgua = System.DBNull.Value.Equals(dataReader["ProporcionParaAgua"]) ? (Decimal?)null : Convert.ToDecimal(dataReader["ProporcionParaAgua"]),
                            dProporcionParaPlatillo = System.DBNull.Value.Equals(dataReader["ProporcionParaPlatillo"]) ? (Decimal?)null : Convert.ToDecimal(dataReader["ProporcionParaPlatillo"]),
                            dFactorCorreccion = Convert.ToDecimal(dataReader["FactorCorrecion"]),
                            iCveCatUnidadMedida = Convert.ToInt16(dataReader["ClaveUnidadMedida"]),
                            iCveAsignacionAguaPlatillo = Convert.ToInt32(dataReader["ClaveAsignacionAguaPlatillo"])
                        };

                    lstPca_CatFrutasDtos.Add(oPca_CatFrutasDto);
                }

                dataReader.Close();

                return lstPca_CatFrutasDtos;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("CatFrutasDao - SEARCH_ALL_FRUTAS : " + sSQL + " | Error: " + e.Message);
                // Callers receive System.Exception, not SqlException, so the SQL error number and
                // inner details are not available to them.
                throw new Exception(e.Message);
            }
        }
    }
}
