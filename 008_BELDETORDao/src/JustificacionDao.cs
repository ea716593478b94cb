/*
 * Reads and writes records keyed by a CURP value, a date and an entry-month value, carrying
 * free-text observations, through seven stored procedures. SEARCH_JUSTIFICACION_SYNC returns those
 * three keys plus observations, and UPDATE_JUSTIFICACION_SYNC accepts the same three keys back, so
 * a row from the first can be passed to the second unchanged. The other methods search by shift,
 * room and date (adding three name columns), create, update and delete single rows, and fetch one
 * long value by CURP and date. Failures are logged with a readable copy of the call and rethrown,
 * except the sync update, which raises a new plain Exception instead.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class JustificacionDao : AbstractDao
    {
        #region "Constantes"
        private const string SP_SEARCH_JUSTIFICACION_SYNC = "usp_ReadSyncJustificaciones";
        private const string SP_UPDATE_JUSTIFICACION_SYNC = "usp_UpdateSyncJustificaciones";
        private const string SP_SEARCH_JUSTIFICACION_BY_SALA = "usp_ReadJustificacionSala";

        private const string SP_DELETE_JUSTIFICACION = "usp_DeleteJustificacion";
        private const string SP_UPDATE_JUSTIFICACION = "usp_UpdateJustificacion";
        private const string SP_INSERT_JUSTIFICACION = "usp_CreateJustificacion";
        private const string SP_GET_JUSTIFICACION_BY_CURP_FECHA = "usp_ReadJustificacionCURPFecha";

        #endregion

        #region Constructor
        /// <summary>
        /// The connection and transaction are kept by AbstractDao; every command in this class runs
        /// inside them, and commit or rollback is left to the caller.
        /// </summary>
        public JustificacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region "Metodos"
        public List<JustificacionDto> SEARCH_JUSTIFICACION_SYNC()
        {
            string stores = "";

            try
            {                
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_JUSTIFICACION_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                stores = SP_SEARCH_JUSTIFICACION_SYNC;

                int intRow = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                List<JustificacionDto> dtResult = new List<JustificacionDto>();
                // Column order here is month, CURP, date, observations, which differs from
                // SEARCH_JUSTIFICACION_BY_SALA (CURP first); each reader must match its own
                // procedure's select list.
                while (dr.Read())
                {
                    int i = 0;
                    JustificacionDto dto = new JustificacionDto();
                    dto.sMesIngreso = DBNullToNotNull.GetString(dr, i++);
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    dto.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                    dto.sObservaciones = DBNullToNotNull.GetString(dr, i++);
                    dtResult.Add(dto);                    
                    intRow++;
                }
                // Closed before returning, because the connection can hold only one open reader
                // without MARS and later commands in the same transaction need it.
                dr.Close();

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SYNC JUSTIFICACION - SEARCH_JUSTIFICACION_SYNC : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }

        public bool UPDATE_JUSTIFICACION_SYNC(JustificacionDto dto)
        {
            string stores = "";
            try
            {
                
                SqlCommand cmd = this.GetNewCommand(SP_UPDATE_JUSTIFICACION_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                // The three parameters match the key fields read by SEARCH_JUSTIFICACION_SYNC;
                // observations are not sent.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", System.Data.SqlDbType.VarChar, dto.sMesIngreso));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", System.Data.SqlDbType.DateTime, dto.dFecha));
                                
                // Building this text calls Trim on both strings and reads dFecha.Value, so a null
                // CURP or month, or a date with no value, throws here before the procedure runs,
                // and that exception is not a SqlException, so the catch below does not log it.
                stores = "usp_UpdateSyncJustificaciones " +
                                            " @p_cMesIngreso = " + dto.sMesIngreso.Trim() +
                                            ", @p_cCURPNino = " + dto.sCURPNino.Trim() +
                                            ", @p_dFecha = " + dto.dFecha.Value.ToShortDateString().Trim();
                                


                cmd.ExecuteNonQuery();

                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SYNC JUSTIFICACION - UPDATE_JUSTIFICACION_SYNC : " + stores + " | " + "Error: " + ex.Message);
                // Unlike the other methods, this one does not rethrow the SqlException: callers
                // receive a plain Exception whose message repeats the logged text, so handlers
                // that catch only SqlException will not see it.
                throw new Exception("SYNC JUSTIFICACION - UPDATE_JUSTIFICACION_SYNC : " + stores + " | " + "Error: " + ex.Message);
            }
        }

        public List<JustificacionExtendedDto> SEARCH_JUSTIFICACION_BY_SALA(JustificacionExtendedDto dto)
        {
            string stores = "";
            try
            {
                

                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_JUSTIFICACION_BY_SALA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_CveTurno", System.Data.SqlDbType.VarChar, dto.sCveTurno));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_CveNumeroSala", System.Data.SqlDbType.VarChar,dto.sCveNumeroSala));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", System.Data.SqlDbType.DateTime, dto.dFecha));


                // Example: turn "M", room "3" and a date give "usp_ReadJustificacionSala
                // @p_CveTurno = M, @p_CveNumeroSala = 3, @p_dFecha = " followed by the date's
                // short form in the current culture.
                stores = "usp_ReadJustificacionSala @p_CveTurno = " + ((dto.sCveTurno == null) ? "null" : dto.sCveTurno) +
                    ", @p_CveNumeroSala = " + ((dto.sCveNumeroSala == null) ? "null" : dto.sCveNumeroSala) +
                    ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString());


                List<JustificacionExtendedDto> dtResult = new List<JustificacionExtendedDto>();

                SqlDataReader dr = cmd.ExecuteReader();

                JustificacionExtendedDto oDtoresult;
                // Seven columns are read by position: CURP, month, date, observations, then
                // sApellidoPaterno, sApellidoMaterno and sNombre. No rows yields an empty list,
                // not null.
                while (dr.Read())
                {
                    int i = 0;
                    oDtoresult = new JustificacionExtendedDto();

                    oDtoresult.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    oDtoresult.sMesIngreso = DBNullToNotNull.GetString(dr, i++);
                    oDtoresult.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                    oDtoresult.sObservaciones = DBNullToNotNull.GetString(dr, i++);
                    oDtoresult.sApellidoPaterno = DBNullToNotNull.GetString(dr, i++);
                    oDtoresult.sApellidoMaterno = DBNullToNotNull.GetString(dr, i++);
                    oDtoresult.sNombre = DBNullToNotNull.GetString(dr, i++);
                    dtResult.Add(oDtoresult);                    
                }

                dr.Close();

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("JustificacionDao - SEARCH_JUSTIFICACION_BY_SALA : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }

        public bool DELETE_JUSTIFICACION(JustificacionDto dto) 
        {
            string stores = "";
            try
            {
                

                SqlCommand cmd = this.GetNewCommand(SP_DELETE_JUSTIFICACION);
                cmd.CommandType = CommandType.StoredProcedure;
                // This method passes the parameters in a different order from
                // UPDATE_JUSTIFICACION_SYNC; that is fine because SqlClient binds stored-procedure
                // parameters by name, not by position.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", System.Data.SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", System.Data.SqlDbType.VarChar, dto.sMesIngreso));

                stores = "usp_DeleteJustificacion @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
                    ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString()) +
                    ", @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso);



                
                bool dtResult = false;
                // The result is true whenever no SqlException is raised; a delete that matched no
                // row also reports true.
                cmd.ExecuteNonQuery();

                dtResult = true;

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("JustificacionDao - DELETE_JUSTIFICACION : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }

        public bool UPDATE_JUSTIFICACION(JustificacionDto dto) 
        {
            string stores = "";
            try
            {

                
                SqlCommand cmd = this.GetNewCommand(SP_UPDATE_JUSTIFICACION);

                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", System.Data.SqlDbType.DateTime,dto.dFecha));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", System.Data.SqlDbType.VarChar,dto.sMesIngreso));
                // Sends the same three keys as DELETE_JUSTIFICACION plus the observations text;
                // which row is changed is decided by the procedure.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservaciones", System.Data.SqlDbType.VarChar,dto.sObservaciones));
                

                stores = "usp_UpdateJustificacion @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
                    ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString())+
                    ", @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso)+
                    ", @p_cObservaciones = " + ((dto.sObservaciones == null) ? "null" : dto.sObservaciones);




                
                bool dtResult = false;

                int intRow = cmd.ExecuteNonQuery();

                // As with insert and delete, the result does not depend on how many rows were
                // affected.
                dtResult = true;

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("JustificacionDao - UPDATE_JUSTIFICACION : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }

        public bool INSERT_JUSTIFICACION(JustificacionDto dto) 
        {
            string stores = "";
            try
            {

                
                SqlCommand cmd = this.GetNewCommand(SP_INSERT_JUSTIFICACION);
                cmd.CommandType = CommandType.StoredProcedure;


                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", System.Data.SqlDbType.DateTime,dto.dFecha));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", System.Data.SqlDbType.VarChar,dto.sMesIngreso));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservaciones", System.Data.SqlDbType.VarChar,dto.sObservaciones));
                

                stores = "usp_CreateJustificacion @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
                    ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString()) +
                    ", @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso) +
                    ", @p_cObservaciones = " + ((dto.sObservaciones == null) ? "null" : dto.sObservaciones);
                
                bool dtResult = false;

                cmd.ExecuteNonQuery();
                dtResult = true;

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("JustificacionDao - INSERT_JUSTIFICACION : " + stores +" | "+"Error: "+ex.Message);
                throw ex;
            }
        }
        public long GET_JUSTIFICACION_BY_CURP_FECHA(JustificacionDto dto) 
        {
            string stores = "";
            try
            {
                

                SqlCommand cmd = this.GetNewCommand(SP_GET_JUSTIFICACION_BY_CURP_FECHA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", System.Data.SqlDbType.DateTime, dto.dFecha));

                stores = "usp_ReadJustificacionCURPFecha @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
                    ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString());
                
                long dtResult = 0;

                // Convert.ToInt64 turns a null scalar (no row returned) into 0, so 0 comes back
                // when nothing matches; a first-column value of 5 returns 5.
                dtResult = System.Convert.ToInt64(cmd.ExecuteScalar());

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("JustificacionDao - GET_JUSTIFICACION_BY_CURP_FECHA : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }

        #endregion
    }
}
