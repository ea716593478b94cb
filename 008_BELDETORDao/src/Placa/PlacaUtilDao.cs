/*
 * Reads the current date and time from the database server through a stored procedure, using the
 * connection and transaction passed to the base class.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using System.Data;

namespace BELDETOR.Dao.Placa
{
    public class PlacaUtilDao : AbstractDao
    {
         #region Nombre de Stored Procedurel
        private const string SP_GET_DATENOW_SQL_SERVER = "usp_Pca_ReadDateNowServerBD";
        #endregion
        #region Constructores
        public PlacaUtilDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region "Metodos"
        /// <summary>
        /// Obtiene la fecha y hora actual del servidor de base de datos
        /// </summary>
        /// <returns>Regresa la fecha y hora del servidor</returns>
        public DateTime GET_DATENOW_SQL_SERVER()
        {
            // The local machine time is the fallback, and it is returned unchanged when the
            // procedure yields no rows.
            DateTime dtFechaHora = DateTime.Now;
            string sQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_DATENOW_SQL_SERVER);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sQuery = SP_GET_DATENOW_SQL_SERVER;
                DataTable dt = new DataTable();
                SqlDataAdapter da = new SqlDataAdapter(sqlCommand);
                // Fill loads every row of the first result set into memory before they are read.
                da.Fill(dt);
                foreach (DataRow row in dt.Rows)
                {
                    // Each row overwrites the value, so with several rows the last row's first
                    // column wins. The value goes through its text form; a DateTime column's
                    // default text has no fraction of a second, so the result is in whole seconds.
                    dtFechaHora = DateTime.Parse(row[0].ToString());
                }

                return dtFechaHora;
            }
            catch (SqlException ex)
            {
                // Escribir el error
                CommonLogger.EscribeLog("SustitucionIngredientesDao - SEARCH_TIEMPOS_ALIMENTACION_IN_MINUTA : " + sQuery + " | Error: " + ex.Message);
                // Only SqlException is logged; a parse failure in the loop propagates without a
                // log entry.
                throw ex;
            }
        }
        #endregion
    }
}
