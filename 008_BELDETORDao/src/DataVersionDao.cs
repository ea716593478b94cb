/*
 * Reads and writes rows of a data-version table through two stored procedures, using the
 * connection and transaction given to the constructor. SEARCH_OBTEN_VERSION_COUNT maps each
 * returned row to a DataVersionDto by column position, and INSERT_DATA_VERSION stores a command
 * text together with its version number. Neither method catches or logs errors, so a SqlException
 * or a conversion failure reaches the caller directly.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class DataVersionDao : AbstractDao
    {
        #region Constantes
        private const string SP_SEARCH_OBTEN_VERSION_COUNT = "usp_ReadDataVersionU";
        private const string SP_INSERT_DATA_VERSION = "usp_CreateDataVersion";
        #endregion /Constantes

        #region Metodos
        public DataVersionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        public List<DataVersionDto> SEARCH_OBTEN_VERSION_COUNT(DataVersionDto dto)
        {
            SqlCommand sqlCommand = GetNewCommand(DataVersionDao.SP_SEARCH_OBTEN_VERSION_COUNT);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            // The version is the only filter sent to the read procedure.
            sqlCommand.Parameters.Add(NewInputParameter("@p_cVersion", SqlDbType.VarChar, dto.sVersion));


            var sqlDataReader = sqlCommand.ExecuteReader();
            List<DataVersionDto> dataVersionDtos = new List<DataVersionDto>();

            while (sqlDataReader.Read())
            {
                DataVersionDto dataVersionDto;
                int i = 0;
                dataVersionDto = new DataVersionDto();

                // Columns are read by position: 0 is the version, 1 the date and 2 the command, so
                // the procedure's column order must match this sequence.
                dataVersionDto.sVersion = DBNullToNotNull.GetString(sqlDataReader, i++);
                dataVersionDto.fFecha = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                dataVersionDto.sComando = DBNullToNotNull.GetString(sqlDataReader, i++);

                dataVersionDtos.Add(dataVersionDto);
            }
            // Closing the reader before returning lets the same connection run its next command.
            sqlDataReader.Close();
            return dataVersionDtos;
        }
        public bool INSERT_DATA_VERSION(DataVersionDto dto)
        {
            SqlCommand sqlCommand = GetNewCommand(DataVersionDao.SP_INSERT_DATA_VERSION);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            // ToString is called on sComando, so a null command throws before the procedure runs.
            sqlCommand.Parameters.Add(NewInputParameter("@p_cComando", SqlDbType.Text, dto.sComando.ToString()));
            // The string version is parsed into a decimal with the current culture, for example
            // "3" becomes 3m; a null string gives 0, and text that is not a number throws
            // FormatException.
            sqlCommand.Parameters.Add(NewInputParameter("@p_nVersion", SqlDbType.Decimal, Convert.ToDecimal(dto.sVersion)));


            bool ok = false;
            sqlCommand.ExecuteNonQuery();
            ok = true;
            return ok;
        }
        #endregion /Metodos
    }
}
