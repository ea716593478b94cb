/*
 * Reads the Placa fruit catalog through one stored procedure and maps each returned row into a
 * tbl_Pca_CatFrutasDto. The constructor passes the connection and transaction to AbstractDao. Its
 * GetNewCommand and NewInputParameter helpers build the call, so the read runs inside whatever
 * transaction the caller holds. A SqlException is logged with the call text and then rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;

///CLASE DE ACCESO A DATOS PARA LOS CATALOGOS DE PLACA
namespace BELDETOR.Dao.Placa
{
    public class CatFrutasDao : AbstractDao
    {
        public CatFrutasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        private const String SP_READ_FRUTAS_PLACA = "usp_Pca_SearchCatFrutas";

        /// <summary>
        /// Returns one DTO per row in result order; an empty result set gives an empty list rather
        /// than null.
        /// </summary>
        public List<tbl_Pca_CatFrutasDto> SEARCH_ALL_FRUTAS()
        {
            // Declared outside the try so the catch can log it; it is still empty if the failure
            // comes before the assignment below.
            String strQuery = "";

            try
            {
                SqlCommand sqlComando = GetNewCommand(SP_READ_FRUTAS_PLACA);
                sqlComando.CommandType = System.Data.CommandType.StoredProcedure;

                sqlComando.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 1));
                sqlComando.Parameters.Add(NewInputParameter("@p_iCveCatFruta", 0));
                
                // Readable form of the call, used only in the error log, so it has to be kept in
                // step with the parameter values by hand.
                strQuery = "usp_Pca_SearchCatFrutas @p_iTipoConsulta = 1, @p_iCveCatFruta = 0";

                SqlDataReader reader = sqlComando.ExecuteReader();

                List<tbl_Pca_CatFrutasDto> frutasPlaca = new List<tbl_Pca_CatFrutasDto>();
                while (reader.Read())
                {
                    // The two proportions become null on DBNull, and Descripcion becomes an empty
                    // string. The other columns are converted directly, so a DBNull there throws
                    // InvalidCastException. A unit key outside the Int16 range throws
                    // OverflowException.
                    var frutaPlaca = new tbl_Pca_CatFrutasDto()
                    {
                        iCveCatFrutas = Convert.ToInt32(reader["ClaveFruta"]),
                        cDescripcion =  Convert.ToString(reader["Descripcion"]),
                        dProporcionParaAgua = DBNull.Value.Equals(reader["ProporcionParaAgua"]) ? new Nullable<decimal> () : Convert.ToDecimal(reader["ProporcionParaAgua"]),
                        dProporcionParaPlatillo = DBNull.Value.Equals(reader["ProporcionParaPlatillo"]) ? new Nullable<decimal>() : Convert.ToDecimal(reader["ProporcionParaPlatillo"]),
                        dFactorCorreccion = Convert.ToDecimal(reader["FactorCorrecion"]),
                        iCveCatUnidadMedida = Convert.ToInt16(reader["ClaveUnidadMedida"]),
                        iCveAsignacionAguaPlatillo = Convert.ToInt32(reader["ClaveAsignacionAguaPlatillo"])
                    };

                    frutasPlaca.Add(frutaPlaca);
                }

                // Closing the reader frees the connection for the next command run on it.
                reader.Close();

                return frutasPlaca;
            }
            catch (SqlException ex)
            {
                // Logs the call text with the message, then rethrows so the error still reaches
                // the caller.
                CommonLogger.EscribeLog("CatFrutasDao - SEARCH_ALL_FRUTAS : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }

        }
    }
}
