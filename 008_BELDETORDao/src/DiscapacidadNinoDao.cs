/*
 * Wraps five stored procedures behind one DAO that derives from AbstractDao. Two methods read rows
 * and map reader columns by position into DTO lists, and three methods write with ExecuteNonQuery
 * and return true once the call completes. Every method follows the same steps: get a command from
 * the inherited GetNewCommand, mark it as a stored procedure, add input parameters, build a
 * readable call text in sql used only for logging, and execute. On SqlException each method logs
 * that text with the error message and throws again. Apart from the procedure-name constants the
 * class declares no fields, so calls share only what the constructor hands to the base.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Dao
{
    public class DiscapacidadNinoDao : AbstractDao
    {
        #region Constantes
        /// <summary>
        /// Each string is passed to GetNewCommand and also starts the logged call text, so it must
        /// match the database procedure name exactly. Editing a value here changes which procedure
        /// runs.
        /// </summary>
        private const string SP_INSERT_DISCAPACIDAD_NINO = "usp_CreateDiscapacidadesNinoInserta";
        private const string SP_UPDATE_DISCAPACIDAD_NINO = "usp_UpdateDiscapacidadNinoActualiza";
        private const string SP_SEARCH_REPORTE_DISCAPACIDAD_NINO = "usp_ReadNinoDiscapacidad";
        private const string SP_SEARCH_DISCAPACIDADES_NINO_SYNC = "usp_ReadSyncDiscapacidadesNino";
        private const string SP_UPDATE_DISCAPACIDADES_NINO_SYNC = "usp_UpdateSyncDiscapacidadesNino";
        #endregion

        /// <summary>
        /// The connection and transaction go unchanged to AbstractDao. Every command in this class
        /// comes from the inherited GetNewCommand, so all of them run under whatever the base does
        /// with these two objects.
        /// </summary>
        public DiscapacidadNinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Reads every row returned by usp_ReadSyncDiscapacidadesNino, which takes no parameters,
        /// and returns one DiscapacidadesNinoDto per row. An empty result set gives an empty list,
        /// never null.
        /// </summary>
        public List<DiscapacidadesNinoDto> SEARCH_DISCAPACIDADES_NINO_SYNC()
        {
            // sql only feeds the log message. It is assigned after GetNewCommand, so a
            // SqlException raised while the command is being created is logged with an empty call
            // text.
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_DISCAPACIDADES_NINO_SYNC);
                objCmd.CommandType = CommandType.StoredProcedure;
                sql = SP_SEARCH_DISCAPACIDADES_NINO_SYNC;

                int x = 0;
                SqlDataReader datos = objCmd.ExecuteReader();
                List<DiscapacidadesNinoDto> lstResultado = new List<DiscapacidadesNinoDto>();
                while (datos.Read())
                {
                    DiscapacidadesNinoDto dto;
                    // Columns are read strictly by ordinal. i starts at 0 and each i++ moves to
                    // the next column, so the procedure must return them in this order: 0
                    // sCveDiscapacidad, 1 sCveGrupoDiscapacidad, 2 sCURPNino, 3 iConsecutivo, 4
                    // dFechaInicioDiscapacidad, 5 dFechaFinDiscapacidad. Reordering these lines or
                    // the procedure's columns shifts every later field.
                    int i = 0;
                    dto = new DiscapacidadesNinoDto();
                    dto.sCveDiscapacidad = DBNullToNotNull.GetString(datos, i++);
                    dto.sCveGrupoDiscapacidad = DBNullToNotNull.GetString(datos, i++);
                    dto.sCURPNino = DBNullToNotNull.GetString(datos, i++);
                    // iConsecutivo is read here with GetInt16 but sent back as SqlDbType.Int by
                    // UPDATE_DISCAPACIDADES_NINO_SYNC. Keep both sides in step if the column type
                    // changes.
                    dto.iConsecutivo = DBNullToNotNull.GetInt16(datos, i++);
                    dto.dFechaInicioDiscapacidad = DBNullToNotNull.GetDateTime(datos, i++);
                    dto.dFechaFinDiscapacidad = DBNullToNotNull.GetDateTime(datos, i++);
                    lstResultado.Add(dto);
                    x++;
                }
                // With a SqlDataReader open on a connection, no other command can run on it unless
                // multiple active result sets are enabled. Closing the reader here, after the list
                // is complete, frees the connection for the caller's next call.
                datos.Close();

                return lstResultado;
            }
            catch (SqlException ex)
            {
                // Only SqlException reaches this log line, so other exception types leave the
                // method without a log entry. The caught exception is thrown again, so callers
                // still receive a SqlException.
                CommonLogger.EscribeLog("DiscapacidadNinoDao - SEARCH_DISCAPACIDADES_NINO_SYNC : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends one record's four key fields to usp_UpdateSyncDiscapacidadesNino. These are the
        /// same fields SEARCH_DISCAPACIDADES_NINO_SYNC fills at ordinals 0 to 3, so a DTO from that
        /// list can be passed straight in. The two dates are not sent.
        /// </summary>
        public bool UPDATE_DISCAPACIDADES_NINO_SYNC(DiscapacidadesNinoDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_DISCAPACIDADES_NINO_SYNC);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_CveDiscapacidad", SqlDbType.Char, dto.sCveDiscapacidad));
                objCmd.Parameters.Add(NewInputParameter("@p_CveGrupoDiscapacidad", SqlDbType.Char, dto.sCveGrupoDiscapacidad));
                objCmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.Char, dto.sCURPNino));
                // Parameter names must match the procedure's declarations exactly. @p_iConsecutivo
                // keeps its i prefix, unlike the three text parameters.
                objCmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                // Unlike the other methods, this log text has no null check. C# concatenation
                // turns a null field into nothing, and the pairs are separated by spaces rather
                // than commas. Example: keys A, B, null and 3 give
                // "usp_UpdateSyncDiscapacidadesNino  @p_CveDiscapacidad = A
                // @p_CveGrupoDiscapacidad = B @p_CURPNino =  @p_iConsecutivo = 3".
                sql = SP_UPDATE_DISCAPACIDADES_NINO_SYNC +
                    "  @p_CveDiscapacidad = " + dto.sCveDiscapacidad +
                    " @p_CveGrupoDiscapacidad = " + dto.sCveGrupoDiscapacidad +
                    " @p_CURPNino = " + dto.sCURPNino +
                    " @p_iConsecutivo = " + dto.iConsecutivo;

                bool result = false;
                // The affected-row count in r is not checked, so the method returns true even when
                // the procedure changes no rows. The only failure signal is an exception.
                int r = objCmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - UPDATE_DISCAPACIDADES_NINO_SYNC : " + sql +
                    " | Error: " + ex.Message);
                // Here the SqlException is wrapped in a plain Exception that carries the same text
                // and has no InnerException. A caller that catches SqlException will therefore not
                // catch failures from this method.
                throw new Exception("DiscapacidadNinoDao - UPDATE_DISCAPACIDADES_NINO_SYNC : " + sql +
                    " | Error: " + ex.Message);
            }
        }

        /// <summary>
        /// Inserts one record through usp_CreateDiscapacidadesNinoInserta using only the three text
        /// keys. The DTO's iConsecutivo and date fields are not sent.
        /// </summary>
        public bool INSERT_DISCAPACIDAD_NINO(DiscapacidadesNinoDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_INSERT_DISCAPACIDAD_NINO);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_CveDiscapacidad", SqlDbType.VarChar, dto.sCveDiscapacidad));
                objCmd.Parameters.Add(NewInputParameter("@p_CveGrupoDiscapacidad", SqlDbType.VarChar, dto.sCveGrupoDiscapacidad));
                objCmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // A null field is written as the word null in the log text. Example:
                // sCveDiscapacidad "07" with the other two fields null gives
                // "usp_CreateDiscapacidadesNinoInserta @p_CveDiscapacidad = 07,
                // @p_CveGrupoDiscapacidad = null, @p_CURPNino = null".
                sql = SP_INSERT_DISCAPACIDAD_NINO + " @p_CveDiscapacidad = " + (dto.sCveDiscapacidad == null ? "null" : dto.sCveDiscapacidad) +
                    ", @p_CveGrupoDiscapacidad = " + (dto.sCveGrupoDiscapacidad == null ? "null" : dto.sCveGrupoDiscapacidad) +
                    ", @p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool result = false;
                // The affected-row count is discarded, so success means only that the procedure
                // ran without raising a SqlException.
                objCmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - INSERT_DISCAPACIDAD_NINO : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Follows the same steps and sends the same three parameters as INSERT_DISCAPACIDAD_NINO,
        /// but runs usp_UpdateDiscapacidadNinoActualiza. Only these keys are sent, so which row
        /// changes, and how, is decided inside the procedure.
        /// </summary>
        public bool UPDATE_DISCAPACIDAD_NINO(DiscapacidadesNinoDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_DISCAPACIDAD_NINO);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_CveDiscapacidad", SqlDbType.VarChar, dto.sCveDiscapacidad));
                objCmd.Parameters.Add(NewInputParameter("@p_CveGrupoDiscapacidad", SqlDbType.VarChar, dto.sCveGrupoDiscapacidad));
                objCmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_UPDATE_DISCAPACIDAD_NINO + " @p_CveDiscapacidad = " + (dto.sCveDiscapacidad == null ? "null" : dto.sCveDiscapacidad) +
                    ", @p_CveGrupoDiscapacidad = " + (dto.sCveGrupoDiscapacidad == null ? "null" : dto.sCveGrupoDiscapacidad) +
                    ", @p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool result = false;
                // A call that updates zero rows still returns true.
                objCmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - UPDATE_DISCAPACIDAD_NINO : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs usp_ReadNinoDiscapacidad with three text filters taken from the extended DTO and
        /// maps each row to one ReporteNinoDiscapacidadDto. A null filter is handed to
        /// NewInputParameter as it is, and its meaning is left to the procedure.
        /// </summary>
        public List<ReporteNinoDiscapacidadDto> SEARCH_REPORTE_DISCAPACIDAD_NINO(DiscapacidadNinoExtendedDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_REPORTE_DISCAPACIDAD_NINO);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                objCmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                objCmd.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                sql = SP_SEARCH_REPORTE_DISCAPACIDAD_NINO + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    " ,@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                    ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta);

                SqlDataReader objRdr = objCmd.ExecuteReader();
                List<ReporteNinoDiscapacidadDto> lstResultado = new List<ReporteNinoDiscapacidadDto>();
                while (objRdr.Read())
                {
                    ReporteNinoDiscapacidadDto objDto;
                    // Each row must supply 48 columns in exactly this order. Ordinals 0 to 3 are
                    // the four strings, 4 to 25 are the 22 iAnterior counts and 26 to 47 are the
                    // 22 iActual counts. Each block runs LA, LB, LC, MA, MB1, MB2, MC1, MC2, PA,
                    // PB, PC, with the Ninas field before the Ninos field. For example,
                    // iAnteriorNinasLA is read at 4, iActualNinasLA at 26 and iActualNinosPC at
                    // 47. Object initializer assignments run in written order, so the i++ sequence
                    // follows these lines.
                    int i = 0;
                    objDto = new ReporteNinoDiscapacidadDto
                    {
                        sCveGrupoDiscapacidad = DBNullToNotNull.GetString(objRdr, i++),
                        sGrupoDiscapacidad = DBNullToNotNull.GetString(objRdr, i++),
                        sCveDiscapacidad = DBNullToNotNull.GetString(objRdr, i++),
                        sDiscapacidad = DBNullToNotNull.GetString(objRdr, i++),
                        iAnteriorNinasLA = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosLA = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasLB = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosLB = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasLC = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosLC = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasMA = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosMA = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasMB1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosMB1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasMB2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosMB2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasMC1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosMC1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasMC2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosMC2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasPA = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosPA = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasPB = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosPB = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinasPC = DBNullToNotNull.GetInt(objRdr, i++),
                        iAnteriorNinosPC = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasLA = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosLA = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasLB = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosLB = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasLC = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosLC = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasMA = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosMA = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasMB1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosMB1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasMB2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosMB2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasMC1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosMC1 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasMC2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosMC2 = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasPA = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosPA = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasPB = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosPB = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinasPC = DBNullToNotNull.GetInt(objRdr, i++),
                        iActualNinosPC = DBNullToNotNull.GetInt(objRdr, i++),
                    };
                    lstResultado.Add(objDto);
                }
                // The reader is closed once all rows have been mapped, leaving the connection free
                // for the next command. No matching rows give an empty list.
                objRdr.Close();

                return lstResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - SEARCH_REPORTE_DISCAPACIDAD_NINO : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
