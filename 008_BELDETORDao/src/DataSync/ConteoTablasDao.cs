/*
 * Reads and updates per-table record counts that track data synchronization between the client
 * database and the central one. READ_TABLAS_CONTEO returns one DTO per row of a status-filtered
 * count query. READ_TABLAS_CONTEO_ENV writes one DTO's client count, central count and completion
 * flag through an update procedure. Both run on the connection and transaction passed to the
 * constructor, and both log SQL failures before rethrowing them.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.DataSync
{
    public class ConteoTablasDao : AbstractDao
    {
        /*Stored Procedures utilizados*/
        private const string SP_READ_CONTEO_TABLAS = "usp_ReadCountTablasSync";
        /// <summary>
        /// This is the update procedure run by READ_TABLAS_CONTEO_ENV.
        /// </summary>
        private const string SP_UPDATE_CONTEO_TABLAS = "ups_UpdateTablasSync";
        public ConteoTablasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Método para consultar el conteo de registros de las tablas sincronizadas.
        /// </summary>
        /// <param name="estatus">Estatus de las tablas a consultar.</param>
        /// <returns>Lista con el conteo de registros por tabla.</returns>                                                
        public List<ConteoTablasDto> READ_TABLAS_CONTEO(int estatus)
        {

            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_READ_CONTEO_TABLAS);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // The status filter is passed through unchanged as an Int; which values are meaningful
            // is defined by the procedure.
            sqlCommand.Parameters.Add(NewInputParameter("@p_Estatus", SqlDbType.Int, estatus));
            sComandoSql = SP_READ_CONTEO_TABLAS;
            SqlDataReader reader = null;

            try
            {
                reader = sqlCommand.ExecuteReader();
                List<ConteoTablasDto> listConteoTablasDto = new List<ConteoTablasDto>();
                while (reader.Read())
                {
                    ConteoTablasDto conteoTablasDto = new ConteoTablasDto();
                    // Columns are read by position, so the result must keep this order: table
                    // name, client count, central count, status flag.
                    conteoTablasDto.sNombreTabla = DBNullToNotNull.GetString(reader, 0);
                    conteoTablasDto.iNumeroRegistros = DBNullToNotNull.GetInt(reader, 1);
                    conteoTablasDto.iNumeroRegistrosCentral = DBNullToNotNull.GetInt(reader, 2);
                    conteoTablasDto.bEstatus = DBNullToNotNull.GetBool(reader, 3);
                    listConteoTablasDto.Add(conteoTablasDto);
                }
                // An empty result set gives an empty list, not null.
                return listConteoTablasDto;
            }
            catch (SqlException ex)
            {
                // The log line carries the procedure name and the SQL error message before the
                // exception is rethrown.
                CommonLogger.EscribeLog("ConteoTablasDao - SP_READ_CONTEO_TABLAS" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                if (!reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Método para actualizar el conteo de registros de una tabla sincronizada.
        /// </summary>
        /// <param name="dto">Conteo de la tabla.</param>
        public bool READ_TABLAS_CONTEO_ENV(ConteoTablasDto dto)
        {
            bool isTodoBien = false;
            string sComandoSql = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_CONTEO_TABLAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The DTO has the same shape that READ_TABLAS_CONTEO returns, and bEstatus is sent
                // as the bit parameter @p_bMigradaCompleta.
                sqlCommand.Parameters.Add(NewInputParameter("@p_sTabla", SqlDbType.VarChar, dto.sNombreTabla));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iNumRegistrosCliente", SqlDbType.Int, dto.iNumeroRegistros));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iNumRegistrosCentral", SqlDbType.Int, dto.iNumeroRegistrosCentral));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bMigradaCompleta", SqlDbType.Bit, dto.bEstatus));                
                sComandoSql = SP_UPDATE_CONTEO_TABLAS;
                // Returns true once the update runs; SQL errors are logged and rethrown, so false
                // is never returned.
                var res = sqlCommand.ExecuteNonQuery();
                isTodoBien = true;
               
                return isTodoBien;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ConteoTablasDao - SP_UPDATE_CONTEO_TABLAS" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
