/*
 * Wraps calls to six stored procedures. One checks a named database object, and
 * usp_ReadRCG_TablasEnviar and usp_ReadRCG_TablasEnviarVerSolicitudes are read as scalars. The
 * others list table names, update a row for a request id and table, and load selected columns of a
 * named table into a DataSet. Only GET_ALL_TABLE catches SqlException, converting it into
 * framework exception types; errors from every other method propagate as thrown. The methods keep
 * no state between calls beyond the connection and transaction given to the base class.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Dao.RecuperacionGuarderia
{
    public class RCG_TablaEnviarDao : AbstractDao
    {

        private const string SP_READ_OBJECT = "usp_ReadObject";
        private const string SP_RADRCG_TABLAS_ENVIAR = "usp_ReadRCG_TablasEnviar";
        private const string SP_SEACH_TABLA_ENVIAR = "usp_ReadRCG_TablasEnviarProceso";
        private const string SP_GET_IDPROCESO = "usp_ReadRCG_TablasEnviarVerSolicitudes";
        private const string SP_UPDATE_RCGTABLAENVIARPROCESO = "usp_UpdateRCG_TablasEnviar";
        private const string SP_GET_ALL_TABLE = "usp_ReadProcesarTabla";

        public RCG_TablaEnviarDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public bool EXIST_TABLE(RCG_TablaEnviaDto dto)
        {
            String sSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_READ_OBJECT);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sqlCommand.Parameters.Add(NewInputParameter("@p_cname", SqlDbType.VarChar, dto.sTabla));
            sSql = "usp_ReadObject @p_cname = " + (dto.sTabla == null ? "null" : dto.sTabla);
            Boolean lRes = false;
            // Convert.ToBoolean gives false when the procedure returns no row (null scalar). It
            // accepts a bit or numeric value, where any non-zero number is true, and throws on
            // DBNull.
            lRes = Convert.ToBoolean(sqlCommand.ExecuteScalar());
            return lRes;
        }

        public long COUNT_SOLICITUD()
        {
            SqlCommand sqlCommand = GetNewCommand(SP_RADRCG_TABLAS_ENVIAR);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            long lRes = 0;
            // A null scalar converts to 0, and a DBNull scalar throws InvalidCastException.
            lRes = Convert.ToInt64(sqlCommand.ExecuteScalar());
            return lRes;
        }


        public List<RCG_TablaEnviaDto> SEARCH_TABLA_ENVIAR(RCG_TablaEnviaDto dto)
        {
            SqlCommand sqlCommand = GetNewCommand(SP_SEACH_TABLA_ENVIAR);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // Only the first column of each row is read, into sTabla.
            SqlDataReader dataReader = sqlCommand.ExecuteReader();
            List<RCG_TablaEnviaDto> list = new List<RCG_TablaEnviaDto>();
            while (dataReader.Read())
            {
                RCG_TablaEnviaDto rCG_TablaEnviaDto;
                int i = 0;
                rCG_TablaEnviaDto = new RCG_TablaEnviaDto();
                rCG_TablaEnviaDto.sTabla = DBNullToNotNull.GetString(dataReader, i++);
                list.Add(rCG_TablaEnviaDto);
            }
            dataReader.Close();
            return list;
        }

        public string GET_IDPROCESO()
        {
            SqlCommand sqlCommand = GetNewCommand(SP_GET_IDPROCESO);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            string lRes = "";
            // Convert.ToString returns an empty string for both a null and a DBNull scalar, so an
            // empty result means no process id came back.
            lRes = Convert.ToString(sqlCommand.ExecuteScalar());

            return lRes;
        }

        public bool UPDATE_RCGTABLAENVIARPROCESO(RCG_TablaEnviaDto dto)
        {
            String sSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_RCGTABLAENVIARPROCESO);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sqlCommand.Parameters.Add(NewInputParameter("@p_uIdSolicitud", SqlDbType.VarChar, dto.sIdSolicitud));
            sqlCommand.Parameters.Add(NewInputParameter("@p_ctabla", SqlDbType.VarChar, dto.sTabla));

            sSql = "usp_UpdateRCG_TablasEnviar @p_uIdSolicitud = " + (dto.sIdSolicitud == null ? "null" : dto.sIdSolicitud) +" @p_ctabla = " + (dto.sTabla == null ? "null" : dto.sTabla);

            Boolean lRes = false;
            // Returns true whenever ExecuteNonQuery completes. The affected-row count is not
            // checked, so zero matched rows still yield true and only an exception signals
            // failure.
            int ires = sqlCommand.ExecuteNonQuery();
            lRes = true;

            return lRes;
        }

        public DataSet GET_ALL_TABLE(RCG_TablaEnviaDto tabla, string campos)
        {
            String sSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_GET_ALL_TABLE);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sqlCommand.Parameters.Add(NewInputParameter("@p_cTabla", SqlDbType.VarChar, tabla.sTabla));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cCampos", SqlDbType.VarChar, campos));

            sSql = "usp_ReadProcesarTabla @p_cTabla = " + (tabla.sTabla == null ? "null" : tabla.sTabla) + " @p_cCampos = " + (campos ==  null ? "null" : campos);            
            DataSet ds = new DataSet();
            // Fill opens the connection itself if it is closed and names the resulting DataTable
            // after tabla.sTabla, so callers find it under ds.Tables[tabla.sTabla].
            SqlDataAdapter adapter = new SqlDataAdapter(sqlCommand);

            try
            {
                adapter.Fill(ds, tabla.sTabla);

            }
            catch (SqlException ex)
            {
                // Any SqlException is translated: a duplicate-key error becomes
                // DuplicateKeyException, and every other one becomes GeneralSqlException.
                if (isDuplicateKeyError(ex))
                    throw new DuplicateKeyException("InsertDuplicado", "RCG_TablaEnviaDto  ");
                else
                    throw new GeneralSqlException("Ocurrio un error asociado a la base de datos");
            }


            return ds;
        }

        public String GET_IDSOLICITUD()
        {
            String sSql = "";
            // Uses the same procedure as COUNT_SOLICITUD but reads its scalar as text, so a null
            // or DBNull result gives an empty string.
            SqlCommand sqlCommand = GetNewCommand(SP_RADRCG_TABLAS_ENVIAR);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            sSql = Convert.ToString(sqlCommand.ExecuteScalar());            

            return sSql;
        }
    }
}
