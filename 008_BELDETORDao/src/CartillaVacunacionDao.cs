/*
 * Runs the vaccination-card stored procedures over the connection and transaction handed to the
 * constructor, with one public method per procedure. Each method follows the same path: build a
 * command from a procedure-name constant, bind fields of the given DTO as input parameters, and
 * compose a readable text of the call for the log. It then executes, and either maps every result
 * row into a fresh DTO by column position, converts a single scalar to long, or returns true. The
 * class keeps no state of its own beyond those constants and what its base class holds. On a
 * SqlException every method logs its name, the call text and the error message through
 * CommonLogger before the exception leaves it; other exception types pass through unlogged.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Every method below relies on the inherited GetNewCommand and NewInputParameter, so whatever
    /// those do with the connection, the transaction and the parameter values applies to every call
    /// here.
    /// </summary>
    public class CartillaVacunacionDao : AbstractDao
    {
        //Procedimientos almacenados
        private const String SP_SEARCH_CARTILLA_VACUNACION_SYNC = "usp_ReadSyncCartillaVacunacion";
        /// <summary>
        /// The string value, not the constant's name, decides which procedure runs; for example,
        /// the constant used by CREATE_CARTILLA_VACUNACION holds a name starting with usp_Read.
        /// Most methods also spell the procedure name again inside their log text, so renaming a
        /// procedure here leaves those log lines showing the old name.
        /// </summary>
        private const String SP_UPDATE_CARTILLA_VACUNACION_SYNC = "usp_UpdateSyncCartillaVacunacion";
        private const String SP_COUNT_EXISTE_CARTILLA_NINO = "usp_ReadCartillaVacunacionCount";
        private const String SP_CREATE_CARTILLA_VACUNACION = "usp_ReadCartilla";
        private const String SP_UPDATE_FECHA_PROG_CARTILLA = "usp_UpdateCartillaVacunacionCrea";
        private const String SP_SEARCH_CARTILLA_BY_CURP = "usp_Readvacunascartillavacunacion";
        private const String SP_UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION = "usp_UpdateCartillaVacunacionElimina";
        private const String SP_COUNT_NUM_MAX_DOSIS = "usp_ReadDosisMax";
        private const String SP_CREATE_VACUNA_CARTILLA_VACUNACION = "usp_CreateCartillaVacunacion";
        private const String SP_DELETE_VACUNA_CARTILLA_VACUNACION = "usp_DeleteCartillaVacunacion";
        private const String SP_UPDATE_CARTILLA_VACUNACION = "usp_UpdateCartillaVacunacionActualiza";
        private const String SP_SEARCH_REPORTE_VACUNAS = "usp_ReadReporteVacuna";
        private const String SP_SEARCH_REPORTE_INMUNIZACIONES = "usp_ReadInfoReporteInmunizaciones";
        private const String SP_SEARCH_ALARMA_VACUNAS = "usp_ReadAlarmaVacunas";
        private const String SP_UPDATE_VACUNA_INFLUENZA = "usp_ReadAgregaCartillasFaltante";
        private const String SP_SEARCH_NEW_REPORTE_INMUNIZACIONES = "usp_ReadRptCartillaVacunacion";
        private const String SP_UPDATE_REPROGRAMA_VACUNA = "usp_UpdateCartillaVacunacion";
        private const String SP_SEARCH_ALARMA_VACUNAS_SALAS = "usp_ReadAlarmaVacunasSala";


        public List<CartillaVacunacionDto> SEARCH_CARTILLA_VACUNACION_SYNC()
        {
            // Filled only after the command is built, so a SqlException raised before that
            // assignment is logged with an empty call text; every method below uses the same
            // pattern.
            string strSentenciaLog = "";

            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_SEARCH_CARTILLA_VACUNACION_SYNC);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                // No parameters are bound, so the bare procedure name is the whole call text.
                strSentenciaLog = SP_SEARCH_CARTILLA_VACUNACION_SYNC;

                int i = 0;
                SqlDataReader reader = cmdSQL.ExecuteReader();
                List<CartillaVacunacionDto> listaRetorno = new List<CartillaVacunacionDto>();
                // Returns every row the procedure yields, with no filter from the caller; an empty
                // result gives an empty list, never null.
                while (reader.Read())
                {
                    CartillaVacunacionDto dto;
                    // iCont restarts at 0 for each row, so fields are read by ordinal: 0
                    // sCURPNino, 1 sCveVacuna, 2 sCveDosis, 3 dFechaProg, 4 dFechaAplic, 5
                    // sObservaciones, 6 iCveEsquemaVacunacion, 7 iCveTipoAplicacionDosis. Nothing
                    // here checks column names, so reordering or inserting a column in the
                    // procedure's result shifts every later field.
                    int iCont = 0;

                    // A new DTO per row keeps each list entry a separate object.
                    dto = new CartillaVacunacionDto();
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, iCont++);
                    dto.sCveVacuna = DBNullToNotNull.GetString(reader, iCont++);
                    dto.sCveDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dto.dFechaProg = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dto.dFechaAplic = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dto.sObservaciones = DBNullToNotNull.GetString(reader, iCont++);
                    dto.iCveEsquemaVacunacion = DBNullToNotNull.GetInt(reader, iCont++);
                    dto.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, iCont++);

                    listaRetorno.Add(dto);

                    ++i;
                }
                // Closes the reader before returning; while a reader is open, its connection
                // cannot run another command unless multiple active result sets are enabled.
                reader.Close();

                return listaRetorno;

            }
            catch (SqlException sqle)
            {
                // The log line carries the class, the method and the call text with its arguments,
                // so the failing call can be identified from the log alone.
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_CARTILLA_VACUNACION_SYNC : " + strSentenciaLog + " | Error: " + sqle.Message);

                // Rethrows the same SqlException, so callers still see the database error after it
                // has been logged.
                throw sqle;
            }
        }

        public bool UPDATE_CARTILLA_VACUNACION_SYNC(CartillaVacunacionDto dto)
        {
            // Sends only the three key fields of the DTO and ignores the rest. These are the same
            // three fields that SEARCH_CARTILLA_VACUNACION_SYNC reads from columns 0 to 2, so a
            // DTO from that list can be passed here unchanged.
            string strSentenciaLog = "";

            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_UPDATE_CARTILLA_VACUNACION_SYNC);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_CURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_CveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                cmdSQL.Parameters.Add(NewInputParameter("@p_CveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));

                // ToString is called on all three fields while the call text is built, so each
                // must be non-null. A null field raises NullReferenceException here, before the
                // procedure runs, and that exception is not logged because only SqlException is
                // caught.
                strSentenciaLog = "usp_UpdateSyncCartillaVacunacion " +
                                " @p_CURPNino = " + dto.sCURPNino.ToString() +
                                " @p_CveVacuna = " + dto.sCveVacuna.ToString() +
                                " @p_CveDosis = " + dto.sCveDosis.ToString();

                bool blnRetorno = false;
                // The affected-row count is not checked, so true is returned whether zero or many
                // rows change; failure shows only as an exception.
                int n_RegistrosGrabados = cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_CARTILLA_VACUNACION_SYNC : " + strSentenciaLog + " | Error: " + sqle.Message);
                // Unlike the other methods, this one replaces the SqlException with a plain
                // Exception whose message repeats the log text, so callers that catch SqlException
                // do not catch this one.
                throw new Exception("CartillaVacunacionDao - UPDATE_CARTILLA_VACUNACION_SYNC : " + strSentenciaLog + " | Error: " + sqle.Message);
            }
        }


        /// <summary>
        /// Stores nothing itself; the connection and transaction go straight to the base class,
        /// which supplies every command used below.
        /// </summary>
        public CartillaVacunacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        /// <summary>
        /// Retorna el numero de registro que coinciden con el toda, cero si no existe
        /// </summary>
        /// <param name="dto">CURP</param>
        /// <returns>Numero de registro que coinciden con el toda, cero si no existe</returns>
        public long COUNT_EXISTE_CARTILLA_NINO(CartillaVacunacionDto dto)
        {
            // Sends only sCURPNino and reads back a single scalar from the count procedure.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_COUNT_EXISTE_CARTILLA_NINO);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                // A null key is written as the literal text null so the log line shows it was
                // missing; most methods below use the same pattern for optional values.
                strSentenciaLog = "usp_ReadCartillaVacunacionCount @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                long iRetorno = 0L;
                // ExecuteScalar returns null when the procedure yields no rows, and
                // Convert.ToInt64 turns null into 0, so an empty result reads as zero. A database
                // NULL arrives as DBNull instead, and Convert.ToInt64 throws InvalidCastException
                // on it, which the SqlException handler does not catch.
                iRetorno = Convert.ToInt64(cmdSQL.ExecuteScalar());

                return iRetorno;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - COUNT_EXISTE_CARTILLA_NINO : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Crea la cartilla de vacunacion a partir de los dato del nino
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Indica como resuldado de la peticion</returns>
        public bool CREATE_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            // Sends only sCURPNino; every other DTO field is ignored, and which rows the call
            // produces is decided inside the procedure.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_CREATE_CARTILLA_VACUNACION);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                strSentenciaLog = "usp_ReadCartilla @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool blnRetorno = false;
                // Rows affected are discarded, so true means only that the call finished without
                // an exception.
                cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - CREATE_CARTILLA_VACUNACION : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Modifica la Fecha Program.
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Indica como resuldado de la peticion</returns>
        public bool UPDATE_FECHA_PROG_CARTILLA(CartillaVacunacionDto dto)
        {
            // Sends the date and the child key but no vaccine or dose key. The order of the Add
            // calls does not matter, because SqlClient matches stored-procedure parameters by
            // name.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_UPDATE_FECHA_PROG_CARTILLA);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_dFechProg", System.Data.SqlDbType.DateTime, dto.dFechaProg));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                // The cast runs only after the null check, because casting an empty DateTime?
                // throws InvalidOperationException. ToShortDateString follows the current culture,
                // so the logged date format depends on the server's settings.
                strSentenciaLog = "usp_UpdateCartillaVacunacionCrea @p_dFechProg = " + (dto.dFechaProg == null ? "null" : ((DateTime)dto.dFechaProg).ToShortDateString()) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool blnRetorno = false;
                int n_RegistrosGrabados = cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_FECHA_PROG_CARTILLA : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Obtiene la cartilla de vacunacion basandose en la CURP del nino
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Lista de todas las vacunas del nino</returns>
        public List<CartillaVacunacionExtendedDto> SEARCH_CARTILLA_BY_CURP(CartillaVacunacionDto dto)
        {
            // The input DTO contributes only sCURPNino; the rows come back as
            // CartillaVacunacionExtendedDto, which carries descriptions, an icon value and a
            // reprogramming flag as well as the keys.
            string strSentenciaLog = "";

            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_SEARCH_CARTILLA_BY_CURP);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                strSentenciaLog = "usp_Readvacunascartillavacunacion @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                SqlDataReader reader = cmdSQL.ExecuteReader();
                List<CartillaVacunacionExtendedDto> listaRetorno = new List<CartillaVacunacionExtendedDto>();
                while (reader.Read())
                {
                    CartillaVacunacionExtendedDto dto2;
                    // Ten columns by position: 0 sDescripcion, 1 sCveVacuna, 2 sCveDosis, 3
                    // sDescDosis, 4 dFechaProg, 5 dFechaAplic, 6 sObservaciones, 7 sIcono, 8
                    // iCveTipoAplicacionDosis, 9 bReprogramada. This order differs from the sync
                    // query's, so the two mappings cannot be shared.
                    int iCont = 0;

                    dto2 = new CartillaVacunacionExtendedDto();
                    dto2.sDescripcion = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sCveVacuna = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sCveDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sDescDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.dFechaProg = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dto2.dFechaAplic = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dto2.sObservaciones = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sIcono = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, iCont++);
                    dto2.bReprogramada = DBNullToNotNull.GetBool(reader, iCont++);

                    listaRetorno.Add(dto2);
                }
                // A child with no rows yields an empty list, while a database failure arrives as
                // an exception, so callers can tell the two apart.
                reader.Close();


                return listaRetorno;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_CARTILLA_BY_CURP : " + strSentenciaLog + " | Error: " + sqle.Message);

                throw sqle;
            }
        }

        /// <summary>
        /// Modifica la Fecha de Aplicacion de la vacuna.
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Indica como resuldado de la peticion</returns>
        public bool UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            // Calls an update procedure, not the delete one, keyed by vaccine, child and dose;
            // DELETE_VACUNA_CARTILLA_VACUNACION below sends the same three keys to the delete
            // procedure. Only these three keys are bound here; no date is sent.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_ccveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_ccveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));
                strSentenciaLog = "usp_UpdateCartillaVacunacionElimina @p_ccveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_ccveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis);

                bool blnRetorno = false;
                int n_RegistrosGrabados = cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Obtiene el Valor Máximo de la dósis perteneciente a el niño y vacuna
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Valor máximo de la dósis</returns>
        public long COUNT_NUM_MAX_DOSIS(CartillaVacunacionDto dto)
        {
            // Sends the child and vaccine keys and reads one scalar. The conversion behaves as in
            // COUNT_EXISTE_CARTILLA_NINO: no rows gives 0, and a database NULL throws
            // InvalidCastException outside the SqlException handler.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_COUNT_NUM_MAX_DOSIS);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                strSentenciaLog = "usp_ReadDosisMax @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna);

                long lRetorno = 0L;
                lRetorno = Convert.ToInt64(cmdSQL.ExecuteScalar());

                return lRetorno;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - COUNT_NUM_MAX_DOSIS : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Crea un registro para una vacuna y un nino.
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Indica como resuldado de la peticion</returns>
        public bool CREATE_VACUNA_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            // Binds seven DTO fields. The log text tolerates a missing child key, vaccine key,
            // dFechaAplic, sObservaciones or iCveEsquemaVacunacion, but not a missing dFechaProg.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_CREATE_VACUNA_CARTILLA_VACUNACION);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_CurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));
                cmdSQL.Parameters.Add(NewInputParameter("@p_dFechProg", System.Data.SqlDbType.DateTime, dto.dFechaProg));
                cmdSQL.Parameters.Add(NewInputParameter("@p_dFechAplic", System.Data.SqlDbType.DateTime, dto.dFechaAplic));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cObservaciones", System.Data.SqlDbType.VarChar, dto.sObservaciones));
                // iCveEsquemaVacunacion holds a nullable number but is passed with
                // SqlDbType.VarChar, so its type on the way in differs from the Int used for
                // numeric keys elsewhere in this class.
                cmdSQL.Parameters.Add(NewInputParameter("@p_iCveEsquemaVacunacion", System.Data.SqlDbType.VarChar, dto.iCveEsquemaVacunacion));
                // dFechaProg.Value throws InvalidOperationException when the date is missing, so a
                // programmed date is required before the procedure is even called. sCveDosis is
                // concatenated without a null check; C# turns a null string into empty text,
                // giving "@p_cCveDosis = " with nothing after it.
                strSentenciaLog = "usp_CreateCartillaVacunacion" +
                                  " @p_CurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                                  ", @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) +
                                  ", @p_cCveDosis = " + dto.sCveDosis +
                                  ", @p_dFechProg = " + dto.dFechaProg.Value.ToShortDateString() +
                                  ", @p_dFechAplic = " + (!dto.dFechaAplic.HasValue ? "null" : dto.dFechaAplic.Value.ToShortDateString()) +
                                  ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) +
                                  ", @p_iCveEsquemaVacunacion = " + (!dto.iCveEsquemaVacunacion.HasValue ? "null" : dto.iCveEsquemaVacunacion.ToString());

                bool blnRetorno = false;
                int n_RegistrosGrabados = cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - CREATE_VACUNA_CARTILLA_VACUNACION : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Elimina el registro de una vacuna relacionada a un nino.
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Indica como resuldado de la peticion</returns>
        public bool DELETE_VACUNA_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            // Uses the same three keys as UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION, but adds them
            // in another order and with different name casing; only the names given to
            // NewInputParameter tie each value to its procedure parameter.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_DELETE_VACUNA_CARTILLA_VACUNACION);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                strSentenciaLog = "usp_DeleteCartillaVacunacion @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool blnRetorno = false;
                // The row count is not returned, so deleting a row that does not exist still
                // yields true.
                cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - DELETE_VACUNA_CARTILLA_VACUNACION : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Modifica la Información de la Vacuna Aplicada.
        /// </summary>
        /// <param name="dto">CURP del nino</param>
        /// <returns>Indica como resuldado de la peticion</returns>
        public bool UPDATE_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            // Binds the three keys plus the values that describe an application:
            // iCveTipoAplicacionDosis as Int, sObservaciones and dFechaAplic.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_UPDATE_CARTILLA_VACUNACION);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_ccveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_iCveTipoAplicacionDosis", System.Data.SqlDbType.Int, dto.iCveTipoAplicacionDosis));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cObservaciones", System.Data.SqlDbType.VarChar, dto.sObservaciones));
                cmdSQL.Parameters.Add(NewInputParameter("@p_dFechAplic", System.Data.SqlDbType.DateTime, dto.dFechaAplic));
                cmdSQL.Parameters.Add(NewInputParameter("@p_ccveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));
                // Optional values are tested with HasValue before ToString or Value, so unlike in
                // CREATE_VACUNA_CARTILLA_VACUNACION, a missing date here does not throw while the
                // log text is built.
                strSentenciaLog = "usp_UpdateCartillaVacunacionActualiza @p_ccveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_iCveTipoAplicacionDosis = " + (!dto.iCveTipoAplicacionDosis.HasValue ? "null" : dto.iCveTipoAplicacionDosis.ToString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_dFechAplic = " + (!dto.dFechaAplic.HasValue ? "null" : dto.dFechaAplic.Value.ToShortDateString()) + ", @p_ccveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis);

                bool blnRetorno = false;
                int n_RegistrosGrabados = cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_CARTILLA_VACUNACION : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Metodo que invoca para cargar los datos del reporte de vacunas 
        /// </summary>
        public List<NinoExtendedDto> SEARCH_REPORTE_VACUNAS(CartillaVacunacionExtendedDto dto)
        {
            // Filters the report by month, year, delegation, unit and a vaccine list, and returns
            // one NinoExtendedDto per row rather than a vaccination DTO.
            string strSentenciaLog = "";
            try
            {

                SqlCommand cmdSQL = GetNewCommand(SP_SEARCH_REPORTE_VACUNAS);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                // iMes and iAnio are nullable numbers but are passed with SqlDbType.VarChar, and
                // the log writes null for either when it has no value.
                cmdSQL.Parameters.Add(NewInputParameter("@p_cMes", System.Data.SqlDbType.VarChar, dto.iMes));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cAnio", System.Data.SqlDbType.VarChar, dto.iAnio));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveDelegacion", System.Data.SqlDbType.VarChar, dto.sCveDelegacion));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", System.Data.SqlDbType.VarChar, dto.sCveNumeroUnidad));
                // sVacunasOmitidas is bound to @p_cCveVacuna here; the alarm methods below send
                // the same field as @p_cCveTipoVacuna.
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sVacunasOmitidas));
                strSentenciaLog = "usp_ReadReporteVacuna @p_cMes = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", @p_cAnio = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString()) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveVacuna = " + (dto.sVacunasOmitidas == null ? "null" : dto.sVacunasOmitidas);


                SqlDataReader reader = cmdSQL.ExecuteReader();
                List<NinoExtendedDto> listaRetorno = new List<NinoExtendedDto>();
                // Declared outside the loop but given a new instance on every row, so each list
                // entry is a separate object.
                NinoExtendedDto ninoExtendedDto;
                while (reader.Read())
                {
                    // Six columns by position: 0 sNombre, 1 sDescSala, 2 sDescVacuna, 3
                    // dFechaAplic, 4 sDescLocalidad, 5 sDescRegion.
                    int iCont = 0;

                    ninoExtendedDto = new NinoExtendedDto();
                    ninoExtendedDto.sNombre = DBNullToNotNull.GetString(reader, iCont++);
                    ninoExtendedDto.sDescSala = DBNullToNotNull.GetString(reader, iCont++);
                    ninoExtendedDto.sDescVacuna = DBNullToNotNull.GetString(reader, iCont++);
                    ninoExtendedDto.dFechaAplic = DBNullToNotNull.GetDateTime(reader, iCont++);
                    ninoExtendedDto.sDescLocalidad = DBNullToNotNull.GetString(reader, iCont++);
                    ninoExtendedDto.sDescRegion = DBNullToNotNull.GetString(reader, iCont++);

                    listaRetorno.Add(ninoExtendedDto);
                }
                reader.Close();

                return listaRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_REPORTE_VACUNAS : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Metodo que invoca para cargar los datos del reporte de vacunas 
        /// Este Método quedará en desuso, ya que se Cambia el Formato del Reporte; Sustituido por SEARCH_NEW_REPORTE_INMUNIZACIONES
        /// </summary>
        [Obsolete("Este Método quedará en desuso, ya que se Cambia el Formato del Reporte; Sustituido por SEARCH_NEW_REPORTE_INMUNIZACIONES", false)]
        public List<CartillaVacunacionExtendedDto> SEARCH_REPORTE_INMUNIZACIONES(CartillaVacunacionExtendedDto dto)
        {
            // The Obsolete attribute with false makes callers get a compiler warning, not an
            // error, and the method keeps working. SEARCH_NEW_REPORTE_INMUNIZACIONES takes the
            // same two inputs and returns the same DTO type, but fills more fields.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_SEARCH_REPORTE_INMUNIZACIONES);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_iCveReporteExcel", System.Data.SqlDbType.Int, dto.iCveReporteExcel));
                // iCveReporteExcel is concatenated without a null check; if it is a nullable with
                // no value, C# renders it as empty text, so nothing appears after the equals sign.
                strSentenciaLog = "usp_ReadInfoReporteInmunizaciones @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_iCveReporteExcel = " + dto.iCveReporteExcel;

                SqlDataReader reader = cmdSQL.ExecuteReader();
                List<CartillaVacunacionExtendedDto> listaRetorno = new List<CartillaVacunacionExtendedDto>();
                CartillaVacunacionExtendedDto dtoResult;
                while (reader.Read())
                {
                    // Eleven columns by position: 0 sNombreCompleto, 1 dFechaNacimiento, 2
                    // dFechaInscripcion, 3 dFechaAplic, 4 sCveVacuna, 5 sDescVacuna, 6 sCveDosis,
                    // 7 sObservaciones, 8 iCveTipoAplicacionDosis, 9 iFila, 10 iColumna.
                    int iCont = 0;

                    dtoResult = new CartillaVacunacionExtendedDto();
                    dtoResult.sNombreCompleto = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dtoResult.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dtoResult.dFechaAplic = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dtoResult.sCveVacuna = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sDescVacuna = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sCveDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sObservaciones = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, iCont++);
                    dtoResult.iFila = DBNullToNotNull.GetInt(reader, iCont++);
                    dtoResult.iColumna = DBNullToNotNull.GetInt(reader, iCont++);

                    listaRetorno.Add(dtoResult);
                }
                reader.Close();


                return listaRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_REPORTE_INMUNIZACIONES : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }


        /// <summary>
        /// Metodo que invoca para cargar los datos del reporte de vacunas
        /// </summary>
        public List<CartillaVacunacionExtendedDto> SEARCH_NEW_REPORTE_INMUNIZACIONES(CartillaVacunacionExtendedDto dto)
        {
            // Takes the same inputs as the obsolete report method but reads a wider result; it
            // adds dFechaProg, sEnfermedad, sDescDosis and a month, which moves every shared
            // column after the third to a new position.
            string strSentenciaLog = "";
            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_SEARCH_NEW_REPORTE_INMUNIZACIONES);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_iCveReporteExcel", System.Data.SqlDbType.Int, dto.iCveReporteExcel));
                strSentenciaLog = "usp_ReadRptCartillaVacunacion @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_iCveReporteExcel = " + dto.iCveReporteExcel;

                SqlDataReader reader = cmdSQL.ExecuteReader();
                List<CartillaVacunacionExtendedDto> listaRetorno = new List<CartillaVacunacionExtendedDto>();
                CartillaVacunacionExtendedDto dtoResult;
                while (reader.Read())
                {
                    // Fifteen columns by position: 0 sNombreCompleto, 1 dFechaNacimiento, 2
                    // dFechaInscripcion, 3 dFechaProg, 4 dFechaAplic, 5 sCveVacuna, 6 sDescVacuna,
                    // 7 sEnfermedad, 8 sCveDosis, 9 sDescDosis, 10 sObservaciones, 11
                    // iCveTipoAplicacionDosis, 12 iFila, 13 iColumna, 14 iMes. For example,
                    // dFechaAplic sits at 3 in the older method and at 4 here.
                    int iCont = 0;

                    dtoResult = new CartillaVacunacionExtendedDto();
                    dtoResult.sNombreCompleto = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dtoResult.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dtoResult.dFechaProg = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dtoResult.dFechaAplic = DBNullToNotNull.GetDateTime(reader, iCont++);
                    dtoResult.sCveVacuna = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sDescVacuna = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sEnfermedad = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sCveDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sDescDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.sObservaciones = DBNullToNotNull.GetString(reader, iCont++);
                    dtoResult.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, iCont++);
                    dtoResult.iFila = DBNullToNotNull.GetInt(reader, iCont++);
                    dtoResult.iColumna = DBNullToNotNull.GetInt(reader, iCont++);
                    // Read with GetSmallInt rather than GetInt; iMes is the same field that
                    // SEARCH_REPORTE_VACUNAS takes as its month input.
                    dtoResult.iMes = DBNullToNotNull.GetSmallInt(reader, iCont++);

                    listaRetorno.Add(dtoResult);
                }
                reader.Close();


                return listaRetorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_NEW_REPORTE_INMUNIZACIONES : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Metodo que invoca para el proceso de las Alarmas de las Vacunas
        /// </summary>
        public List<CartillaVacunacionExtendedDto> SEARCH_ALARMA_VACUNAS(CartillaVacunacionExtendedDto dto)
        {
            // Takes only sVacunasOmitidas and returns one entry per row with the child key, name,
            // dose description and programmed date.
            string strSentenciaLog = "";

            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_SEARCH_ALARMA_VACUNAS);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveTipoVacuna", System.Data.SqlDbType.VarChar, dto.sVacunasOmitidas)); //Enteros separados por comas
                strSentenciaLog = "usp_ReadAlarmaVacunas @p_cCveTipoVacuna = " + (dto.sVacunasOmitidas == null ? "null" : dto.sVacunasOmitidas);

                SqlDataReader reader = cmdSQL.ExecuteReader();
                List<CartillaVacunacionExtendedDto> listaRetorno = new List<CartillaVacunacionExtendedDto>();
                while (reader.Read())
                {
                    CartillaVacunacionExtendedDto dto2;
                    int iCont = 0;

                    dto2 = new CartillaVacunacionExtendedDto();
                    // Four columns by position: 0 sCURPNino, 1 sNombreCompleto, 2 sDescDosis, 3
                    // dFechaProg; SEARCH_ALARMA_VACUNAS_SALAS reads these same four first and adds
                    // a fifth.
                    dto2.sCURPNino = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sNombreCompleto = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sDescDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.dFechaProg = DBNullToNotNull.GetDateTime(reader, iCont++);

                    listaRetorno.Add(dto2);
                }
                reader.Close();


                return listaRetorno;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_ALARMA_VACUNAS : " + strSentenciaLog + " | Error: " + sqle.Message);

                throw sqle;
            }
        }

        /// <summary>
        /// Método para Actualizar la la Vacuna de Influenza.
        /// </summary>
        public bool UPDATE_VACUNA_INFLUENZA()
        {
            // Takes no input and binds no parameters, so which cards the procedure touches is
            // decided entirely inside it.
            string strSentenciaLog = "";

            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_UPDATE_VACUNA_INFLUENZA);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                strSentenciaLog = SP_UPDATE_VACUNA_INFLUENZA;

                bool blnRetorno = false;
                // As with the other writes, true means only that no exception occurred, whatever
                // the number of rows affected.
                int n_RegistrosGrabados = cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_VACUNA_INFLUENZA : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Actualiza la fecha de Vacunacion porque ya está vencida.
        /// </summary>
        /// <param name="dto">CURP</param>
        /// <returns>Indica como resuldado de la peticion</returns>
        public bool UPDATE_REPROGRAMA_VACUNA(CartillaVacunacionDto dto)
        {
            // Binds a new dFechaProg and sObservaciones for one vaccine and dose of one child; no
            // application date is sent.
            string strSentenciaLog = "";

            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_UPDATE_REPROGRAMA_VACUNA);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_dFechProg", System.Data.SqlDbType.DateTime, dto.dFechaProg));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cObservaciones", System.Data.SqlDbType.VarChar, dto.sObservaciones));
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmdSQL.Parameters.Add(NewInputParameter("@p_ccveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                cmdSQL.Parameters.Add(NewInputParameter("@p_ccveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));
                // Uses the null-check-then-cast pattern from UPDATE_FECHA_PROG_CARTILLA, so a
                // missing date is logged as null instead of throwing.
                strSentenciaLog = "usp_UpdateCartillaVacunacion @p_dFechProg = " + (dto.dFechaProg == null ? "null" : ((DateTime)dto.dFechaProg).ToShortDateString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_ccveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_ccveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis);

                bool blnRetorno = false;
                int n_RegistrosGrabados = cmdSQL.ExecuteNonQuery();
                blnRetorno = true;

                return blnRetorno;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_REPROGRAMA_VACUNA : " + strSentenciaLog + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Metodo que invoca para el proceso de las Alarmas de las Vacunas
        /// </summary>
        public List<CartillaVacunacionExtendedDto> SEARCH_ALARMA_VACUNAS_SALAS(CartillaVacunacionExtendedDto dto)
        {
            // Takes the same single input as SEARCH_ALARMA_VACUNAS and sends it under the same
            // parameter name; each result row carries one more field, sDescSala.
            string strSentenciaLog = "";

            try
            {
                SqlCommand cmdSQL = GetNewCommand(SP_SEARCH_ALARMA_VACUNAS_SALAS);
                cmdSQL.CommandType = System.Data.CommandType.StoredProcedure;
                cmdSQL.Parameters.Add(NewInputParameter("@p_cCveTipoVacuna", System.Data.SqlDbType.VarChar, dto.sVacunasOmitidas)); //Enteros separados por comas
                strSentenciaLog = "usp_ReadAlarmaVacunas @p_cCveTipoVacuna = " + (dto.sVacunasOmitidas == null ? "null" : dto.sVacunasOmitidas);

                SqlDataReader reader = cmdSQL.ExecuteReader();
                List<CartillaVacunacionExtendedDto> listaRetorno = new List<CartillaVacunacionExtendedDto>();
                while (reader.Read())
                {
                    CartillaVacunacionExtendedDto dto2;
                    int iCont = 0;

                    dto2 = new CartillaVacunacionExtendedDto();
                    dto2.sCURPNino = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sNombreCompleto = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.sDescDosis = DBNullToNotNull.GetString(reader, iCont++);
                    dto2.dFechaProg = DBNullToNotNull.GetDateTime(reader, iCont++);
                    // The fifth column, index 4, is read only here; the first four match
                    // SEARCH_ALARMA_VACUNAS one for one.
                    dto2.sDescSala = DBNullToNotNull.GetString(reader, iCont++);

                    listaRetorno.Add(dto2);
                }
                // Closes the reader before returning, as the other reading methods do.
                reader.Close();

                return listaRetorno;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_ALARMA_VACUNAS_SALAS : " + strSentenciaLog + " | Error: " + sqle.Message);

                throw sqle;
            }
        }
    }
}
