/*
 * Manages the per-unit data version records used in synchronisation. It updates a version range,
 * tests and clears a reload marker, reads the version table for a register, counts rows and
 * records a new version. Every public method runs a stored procedure on the caller's connection
 * and transaction, and none of them catches exceptions. INSERT_VERSION also builds SQL text and
 * passes it to its procedure as a parameter, quoting each value through EscapeLiteral.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.DataSync;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.DataSync
{
    public class DataVersionUnidadDao: AbstractDao
    {
        #region Constructor
        public DataVersionUnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{
        }  
        #endregion
        private const string SP_UPDATE_CLIENTESERVERSYNC = "usp_UpdateDataVersionUnidad";
        /// <summary>
        /// Binds the start and end versions as Int and the parameter text as VarChar. Returns true
        /// whatever the affected-row count.
        /// </summary>
        public Boolean UPDATE_CLIENTESERVERSYNC(DataVersionUnidadExtendedDto dto)
        {
string debugInfo="";

			SqlCommand command = GetNewCommand(SP_UPDATE_CLIENTESERVERSYNC);
            command.CommandType = CommandType.StoredProcedure;
command.Parameters.Add(NewInputParameter("@p_iVersionIni", SqlDbType.Int, dto.iVersionIni));
command.Parameters.Add(NewInputParameter("@p_iVersionFin", SqlDbType.Int, dto.iVersionFin));
command.Parameters.Add(NewInputParameter("@p_cParametros", SqlDbType.VarChar, dto.sParametros));
debugInfo = "usp_UpdateDataVersionUnidad @p_iVersionIni = " + dto.iVersionIni.ToString() + ", @p_iVersionFin = " + dto.iVersionFin.ToString() + ", @p_cParametros = " + (dto.sParametros == null ? "null" : dto.sParametros);
            Boolean result = false;
            Int32 rowsAffected = command.ExecuteNonQuery();            
            result = true;
            return result;
        }
        
        private const string SP_GET_DETECTA_PROCESO_RELOAD = "usp_ReadDataVersionUnidadCta";

        /// <summary>
        /// Returns true when the count from the procedure is above zero. The scalar is converted to
        /// Int16, so a null result counts as 0 and gives false, and a count above 32767 throws
        /// OverflowException.
        /// </summary>
        public Boolean GET_DETECTA_PROCESO_RELOAD()
        {
            bool flag = false;
            Int16 verificaBandera; //Me devuelve la cuenta
            SqlCommand command = GetNewCommand(SP_GET_DETECTA_PROCESO_RELOAD);
            command.CommandType = CommandType.StoredProcedure;
            verificaBandera =Convert.ToInt16(command.ExecuteScalar());
            if (verificaBandera > 0)
                flag = true;
            else
                flag = false;
            return flag;
        }

        private const string SP_DELETE_REGISTRO_BANDERA_RELOAD = "usp_DeleteDataVersionUnidad";
        /// <summary>
        /// Returns true after the procedure has executed; any failure is thrown.
        /// </summary>
        public Boolean DELETE_REGISTRO_BANDERA_RELOAD()
        {
            SqlCommand command = GetNewCommand(SP_DELETE_REGISTRO_BANDERA_RELOAD);
            command.CommandType = CommandType.StoredProcedure;
            Int32 rowsAffected = command.ExecuteNonQuery();
            Boolean result = false;
            command.ExecuteNonQuery();
                result = true;
            return result;
        }
        private const string SP_SEARCH_VERSION_UNIDAD = "usp_ReadDataVersionUnidad";

        /// <summary>
        /// Loads the procedure's result into a DataSet through a SqlDataAdapter that uses this
        /// command, and returns the default view of the first table. A procedure that returns no
        /// result set makes Tables[0] throw.
        /// </summary>
        public System.Data.DataView SEARCH_VERSION_UNIDAD(DataVersionUnidadDto dto)
        {
string debugInfo="";

			SqlCommand command = GetNewCommand(SP_SEARCH_VERSION_UNIDAD);
            command.CommandType = CommandType.StoredProcedure;
// The DTO's iVersion is what gets sent as @p_iRegis.
command.Parameters.Add(NewInputParameter("@p_iRegis", SqlDbType.Int, dto.iVersion));
debugInfo = "usp_ReadDataVersionUnidad @p_iRegis = " + dto.iVersion.ToString();
            DataView result = new System.Data.DataView();
            SqlDataAdapter adapter = new SqlDataAdapter(command);
            System.Data.DataSet ds = new DataSet();
            adapter.Fill(ds);
            result = ds.Tables[0].DefaultView;
            return result;
        }

        private const string SP_COUNT_NUMERO_REGISTROS = "usp_ReadDataVersionUnidadServer";

        /// <summary>
        /// Converts the procedure's scalar to long; no rows gives 0.
        /// </summary>
        public long COUNT_NUMERO_REGISTROS()
        {
            SqlCommand command = GetNewCommand(SP_COUNT_NUMERO_REGISTROS);
            command.CommandType = CommandType.StoredProcedure;
            long result = 0;
            result =Convert.ToInt64(command.ExecuteScalar());
            return result;
        }

        private const string SP_INSERT_VERSION = "usp_CreateDataVersion";
        public Boolean INSERT_VERSION(DataVersionUnidadExtendedDto dto)
        {
			SqlCommand command = GetNewCommand(SP_INSERT_VERSION);
            command.CommandType = CommandType.StoredProcedure;
            // Adds to whatever dto.sComando already holds. Each value is wrapped in two single
            // quotes on each side, and EscapeLiteral turns any quote inside a value into four.
            // Example: sCveDelegacion = "O'X" contributes ''O''''X''.
            dto.sComando.Append("Insert into BitacoraSincronizacion " +
                                " values (2,GETDATE(),''" + EscapeLiteral(dto.sCveNumeroUnidad) + "'',''" + EscapeLiteral(dto.sCveDelegacion) +
                                "'',''" + EscapeLiteral(dto.sCveEsquema) + "'',''" + EscapeLiteral(dto.sCveLocalidad) + "'',''Version'',''" +
                                EscapeLiteral(dto.sVersion) + "'')'");
            command.Parameters.Add(NewInputParameter("@p_cComando", SqlDbType.Text, dto.sComando.ToString()));              
            command.Parameters.Add(NewInputParameter("@p_nVersion", SqlDbType.VarChar, dto.sVersion));
            Boolean result = false;
            command.ExecuteNonQuery();
            result = true;
            return result;
        }

        /// <summary>
        /// Returns null for null input, which the concatenation above writes as an empty string.
        /// Otherwise it calls ToString and replaces each single quote with four. Example: 5 gives
        /// "5", and "a'b" gives "a''''b".
        /// </summary>
        private static string EscapeLiteral(object value)
        {
            return value == null ? null : value.ToString().Replace("'", "''''");
        }

    }
}
