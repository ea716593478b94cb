/*
 * Loads the planning parameter rows through a stored procedure and maps each row by column name
 * into a Pca_ParametroDto. Database errors are logged with the procedure name and then rethrown.
 */
using System;
using System.Collections.Generic;
using Microsoft.VisualBasic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class Pca_ParametroDao : AbstractDao
    {
        #region Variables
        const string SP_READ_PARAMETROS = "usp_Pca_ReadParametros";
        #endregion

        public Pca_ParametroDao(SqlConnection sqlconnection, SqlTransaction sqltransaction) : base(sqlconnection, sqltransaction)
        {
        }

        /// <summary>
        /// Returns one dto per row, or an empty list when the procedure yields no rows.
        /// Convert.ToInt16 and Convert.ToDateTime throw InvalidCastException on a DBNull column,
        /// and that exception is not caught here.
        /// </summary>
        public List<Pca_ParametroDto> READ_PARAMETROS()
        {
            string sqlComand = "";
            List<Pca_ParametroDto> list = new List<Pca_ParametroDto>();

            try
            {
                SqlCommand cmd = GetNewCommand(SP_READ_PARAMETROS);
                cmd.CommandType = CommandType.StoredProcedure;
                sqlComand = SP_READ_PARAMETROS;
                SqlDataReader sdr = cmd.ExecuteReader();
                while (sdr.Read()) {
                    Pca_ParametroDto dto = new Pca_ParametroDto()
                    {
                        iCveParametro = Convert.ToInt16(sdr["iCveParametro"]),
                        dPlaneacion = Convert.ToDateTime(sdr["dPlaneacion"]),
                        dPrimeraMinuta = Convert.ToDateTime(sdr["dPrimeraMinuta"]),
                        iMinutasPorCiclo = Convert.ToInt16(sdr["iMinutasPorCiclo"]),
                        iMinutasPorPeriodo = Convert.ToInt16(sdr["iMinutasPorPeriodo"]),
                        cDescripcion = Convert.ToString(sdr["cDescripcion"])
                    };
                    list.Add(dto);
                }
                // The reader is closed before returning because a connection without MARS cannot
                // run another command while a reader is open.
                sdr.Close();

                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_ParametroDao - READ_PARAMETROS  : " + sqlComand + " | Error: " + e.Message);
                // Callers receive a plain Exception carrying only the message, not the
                // SqlException.
                throw new Exception(e.Message);
            }
        }
    }
}
