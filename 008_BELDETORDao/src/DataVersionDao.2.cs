/*
 * Queries and records data-version entries through two stored procedures on the connection and
 * transaction handed to the constructor. The search passes a version string and maps each returned
 * row, by position, into a DataVersionDto holding version, date and command text. The insert sends
 * the command text and the version converted to a decimal. Neither method catches or logs
 * exceptions, so database and conversion errors reach the caller directly.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;


namespace BELDETOR.Dao
{
    public class DataVersionDao: AbstractDao
    {
        #region Constantes
        private const string SP_SEARCH_OBTEN_VERSION_COUNT = "usp_ReadDataVersionU";
        private const string SP_INSERT_DATA_VERSION = "usp_CreateDataVersion";
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor de la Entidad.
        /// </summary>
        /// <param name="sqlConnection">Conexión de BD.</param>
        /// <param name="sqlTransaction">Transacción de BD.</param>
        public DataVersionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base (sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region Métodos CRUD

        /// <summary>
        /// Returns an empty list when no row matches.
        /// </summary>
        public List<DataVersionDto> SEARCH_OBTEN_VERSION_COUNT(DataVersionDto dto)
        {
            SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_OBTEN_VERSION_COUNT);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sqlCommand.Parameters.Add(NewInputParameter("@p_cVersion", SqlDbType.VarChar, dto.sVersion));
            SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
            List<DataVersionDto> listDataVersion = new List<DataVersionDto>();
            while (sqlDataReader.Read())
            {
                DataVersionDto dataVersion;
                // Columns are read by position in the order version, date, command.
                int nIndice = 0;
                dataVersion = new DataVersionDto();
                dataVersion.sVersion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                dataVersion.fFecha = DBNullToNotNull.GetDateTime(sqlDataReader, nIndice++);
                dataVersion.sComando = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                listDataVersion.Add(dataVersion);
            }
            sqlDataReader.Close();
            return listDataVersion;
        }

    public bool INSERT_DATA_VERSION( DataVersionDto dto )
	    {
            SqlCommand sqlCommand = base.GetNewCommand( SP_INSERT_DATA_VERSION );
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // sComando must be non-null, since calling ToString on null throws before the command
            // runs.
            sqlCommand.Parameters.Add( NewInputParameter( "@p_cComando", SqlDbType.Text, dto.sComando.ToString() ) );
            // Convert.ToDecimal parses with the current culture, so "1.5" gives 1.5 only where the
            // period is the decimal separator. A null string converts to 0, and non-numeric text
            // throws FormatException.
            sqlCommand.Parameters.Add( NewInputParameter( "@p_nVersion", SqlDbType.Decimal, Convert.ToDecimal( dto.sVersion ) ) );

            // Returns true once ExecuteNonQuery completes; failures surface only as exceptions.
            bool bResult = false;
            sqlCommand.ExecuteNonQuery();
            bResult = true;
            return bResult;
        }
        #endregion
    }
}
