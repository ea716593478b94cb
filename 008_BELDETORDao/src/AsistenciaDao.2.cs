/*
 * Wraps a set of attendance stored procedures, plus one scalar SQL function, behind methods that
 * bind DTO fields as command parameters and map result rows back into AsistenciaDto or
 * AsistenciaExtendedDto objects by column position. Every command comes from the inherited
 * GetNewCommand, over the connection and transaction handed to the constructor, so all calls made
 * through one instance share them. Each method also builds a readable text form of its call in
 * lClaveSP. That text is only used when a SqlException is written through CommonLogger before it
 * is rethrown or wrapped. No method keeps state between calls, so they can be called in any order.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Attendance data access built on AbstractDao; every public method follows the same pattern of
    /// build command, bind parameters, execute, then map or convert the result.
    /// </summary>
    public class AsistenciaDao : AbstractDao
    {
        #region [SP]
        /// <summary>
        /// Names of database objects executed with CommandType.StoredProcedure; a rename on the
        /// database side must be mirrored here exactly, because the name is the whole command text.
        /// </summary>
        private const string SP_SEARCH_ASISTENCIA_BY_LLAVES = "usp_ReadAsistenciaGetByLlaves";
        private const string SP_GET_HORA_BY_CURP = "usp_ReadAsistenciasHora";
        private const string SP_GET_TOTAL_ENTRADAS_SALIDAS = "usp_ReadAsistenciasTotalEntradasSalidas";
        private const string SP_CREATE_OIDCLAVE_ASISTENCIA = "usp_ReadAsistenciasOIDClave";
        private const string SP_INSERT_ASISTENCIA = "usp_CreateAsistencias";
        private const string SP_SEARCH_ENTRADAS = "usp_ReadEntradas";
        private const string SP_SEARCH_SALIDAS = "usp_ReadSalidas";
        private const string SP_GET_ASISTENCIA_BY_CURP_FECHA = "usp_ReadAsistenciasCurpFecha";
        private const string SP_SEARCH_ALARMA_SIN_SALIDAS_CIERRE = "usp_ReadAsitenciasSinSalidasCierre";
        private const string SP_SEARCH_ALARMA_SIN_SALIDAS = "usp_ReadAsitenciasSinSalidas";
        private const string SP_SEARCH_ALARMA_FALTAS = "usp_ReadNinosConFaltasConsecutivas";
        private const string SP_GET_ASIST_INCOMPLETAS_CURP = "usp_ReadAsitenciasSinSalidasBaja";
        private const string SP_VERIFY_IS_GUARDERIA_NUEVA = "usp_Pca_VerifyIsGuarderiaNueva";
        private const string SP_SEARCH_ASISTENCIAS = "usp_Pca_ReadAsistencia";
        private const string SP_SEARCH_ASISTENCIAS_SYNC = "usp_ReadSyncAsistencias";
        private const string SP_UPDATE_ASISTENCIAS_SYNC = "usp_UpdateSyncAsistencias";
        private const string SP_GET_ULTIMA_ASISTENCIA_MES = "usp_ReadUltimaAsistenciaMes";
        private const string SP_GET_DIAS_FALTANTES_PARA_CUMPLIR_4_ANIOS = "fCalcularDiasFaltantesParaCumplir4Anios";
        private const string SP_SEARCH_ASISTENCIA_POR_FECHA = "usp_ReadAsistenciaPorFecha";
        private const string SP_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION = "usp_ReadAsistenciaFechaJustificacion";
        #endregion

        /// <summary>
        /// The connection and transaction go straight to AbstractDao. This class never opens,
        /// commits, rolls back or disposes them, so whoever creates the DAO must manage their
        /// lifetime around these calls.
        /// </summary>
        public AsistenciaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Reads the attendance rows for one sala, turno, fecha and mes de ingreso. Each result row
        /// becomes one AsistenciaExtendedDto carrying name, CURP, entry hour and sequence, and exit
        /// hour and sequence.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_ASISTENCIA_BY_LLAVES(AsistenciaExtendedDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASISTENCIA_BY_LLAVES);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.VarChar, dto.sCveSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveTurno", SqlDbType.VarChar, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                // The log text is assembled before execution so the catch block can report the
                // exact call. Null fields appear as the word null, and the date is cut to its
                // short form in the current culture, even though the parameter itself carries the
                // full DateTime.
                lClaveSP = "usp_ReadAsistenciaGetByLlaves" +
                        " @p_CveNumeroSala = " + (dto.sCveSala == null ? "null" : dto.sCveSala) +
                        ", @p_CveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) +
                        ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) +
                        ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);

                // Columns are read by ordinal, not by name, so the mapping below depends on the
                // column order returned by the procedure.
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaExtendedDto> items = new List<AsistenciaExtendedDto>();
                while (dataReader.Read())
                {
                    // aux restarts at 0 for every row and walks ordinals 0 to 5. If the procedure
                    // reorders two columns of the same type, the fields are swapped without any
                    // error.
                    int aux = 0;
                    AsistenciaExtendedDto item = new AsistenciaExtendedDto();
                    item.sNombreNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sHoraEntrada = DBNullToNotNull.GetString(dataReader, aux++);
                    item.iSecEntrada = DBNullToNotNull.GetInt(dataReader, aux++);
                    item.sHoraSalida = DBNullToNotNull.GetString(dataReader, aux++);
                    item.iSecSalida = DBNullToNotNull.GetInt(dataReader, aux++);
                    items.Add(item);
                }
                // Close is reached only after the loop finishes; the list is returned afterwards.
                dataReader.Close();
                return items;
            }
            catch (SqlException e)
            {
                // Only SqlException is caught and logged. Failures of another type, such as a cast
                // error inside a getter, leave the method without a log entry.
                CommonLogger.EscribeLog("AsistenciaDao - INSERT : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Returns the hour text the procedure reports for one CURP on one date.
        /// </summary>
        public string GET_HORA_BY_CURP(AsistenciaDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_HORA_BY_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                lClaveSP = "usp_ReadAsistenciasHora" +
                            " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                            ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());
                string hora = "";
                // ExecuteScalar yields the first column of the first row. If there are no rows it
                // yields null, and a database NULL comes back as DBNull; Convert.ToString turns
                // both into an empty string, so callers should test for "" rather than null.
                hora = Convert.ToString(sqlCommand.ExecuteScalar());
                return hora;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - GET_HORA_BY_CURP : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Returns the count-like scalar the procedure computes for a single date. The date is the
        /// only filter.
        /// </summary>
        public long GET_TOTAL_ENTRADAS_SALIDAS(AsistenciaDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_TOTAL_ENTRADAS_SALIDAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_vFecha", SqlDbType.DateTime, dto.dFecha));
                lClaveSP = "usp_ReadAsistenciasTotalEntradasSalidas" +
                            " @p_vFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());
                long contador = 0;
                // A missing row (null) converts to 0. A DBNull value makes Convert.ToInt64 throw
                // InvalidCastException, which is not caught or logged here.
                contador = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return contador;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - GET_TOTAL_ENTRADAS_SALIDAS : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Asks the procedure for a numeric key derived from fecha, mes de ingreso and CURP,
        /// returned as a long.
        /// </summary>
        public long CREATE_OIDCLAVE_ASISTENCIA(AsistenciaExtendedDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_CREATE_OIDCLAVE_ASISTENCIA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                lClaveSP = "usp_ReadAsistenciasOIDClave" +
                            " @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) +
                            ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
                            ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                long clave = 0;
                // When the procedure returns no row the result is 0, so 0 cannot be told apart
                // from a real key of 0.
                clave = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return clave;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - CREATE_OIDCLAVE_ASISTENCIA : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Inserts one attendance record from seven DTO fields, sending iEsManual as SmallInt and
        /// the hour as text.
        /// </summary>
        public bool INSERT_ASISTENCIA(AsistenciaExtendedDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_ASISTENCIA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iEsManual", SqlDbType.SmallInt, dto.iEsManual));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));
                // iEsManual is concatenated without a null check, unlike the nullable fields
                // around it, so it always shows its own ToString text in the log.
                lClaveSP = "usp_CreateAsistencias" +
                            " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) +
                            ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) +
                            ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
                            ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                            ", @p_iEsManual = " + dto.iEsManual +
                            ", @p_cHora = " + (dto.sHora == null ? "null" : dto.sHora) +
                            ", @p_iCveTipoPersona = " + (!dto.iCveTipoPersona.HasValue ? "null" : dto.iCveTipoPersona.ToString());
                bool operacion = false;
                // The affected-row count from ExecuteNonQuery is discarded. The method returns
                // true whenever no exception occurs, and never returns false; failure is only ever
                // signalled by the rethrown exception.
                sqlCommand.ExecuteNonQuery();
                operacion = true;
                return operacion;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - INSERT_ASISTENCIA : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Runs the same procedure with the same seven parameters as INSERT_ASISTENCIA and returns
        /// the same way. Its log label also reads INSERT_ASISTENCIA, so log lines from the two
        /// methods look identical.
        /// </summary>
        public bool INSERT_ASISTENCIA_BLOQUE(AsistenciaExtendedDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_ASISTENCIA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iEsManual", SqlDbType.SmallInt, dto.iEsManual));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));
                lClaveSP = "usp_CreateAsistencias" +
                            " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) +
                            ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) +
                            ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
                            ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                            ", @p_iEsManual = " + dto.iEsManual +
                            ", @p_cHora = " + (dto.sHora == null ? "null" : dto.sHora) +
                            ", @p_iCveTipoPersona = " + (!dto.iCveTipoPersona.HasValue ? "null" : dto.iCveTipoPersona.ToString());
                bool operacion = false;
                sqlCommand.ExecuteNonQuery();
                operacion = true;
                return operacion;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - INSERT_ASISTENCIA : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Lists entries for a delegacion, unidad, sala, turno and date. Each row maps CURP, name,
        /// hour, authorised person name and an attendance text into an AsistenciaExtendedDto.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_ENTRADAS(AsistenciaExtendedDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ENTRADAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                lClaveSP = "usp_ReadEntradas @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveNumeroSala = " + (dto.sCveSala == null ? "null" : dto.sCveSala) + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) +
                 ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());

                // The five string columns are read at ordinals 0 to 4 in the order assigned below.
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaExtendedDto> items = new List<AsistenciaExtendedDto>();
                while (dataReader.Read())
                {
                    int aux = 0;
                    AsistenciaExtendedDto item = new AsistenciaExtendedDto();
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sNombreNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sHora = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sNombrePersonaAut = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sAsistencia = DBNullToNotNull.GetString(dataReader, aux++);
                    items.Add(item);
                }
                dataReader.Close();
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - SEARCH_ENTRADAS : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Same parameters, column layout and mapping as SEARCH_ENTRADAS, but calls
        /// usp_ReadSalidas. A change to one column list should be checked against the other
        /// procedure's output.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_SALIDAS(AsistenciaExtendedDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_SALIDAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                lClaveSP = "usp_ReadSalidas @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveNumeroSala = " + (dto.sCveSala == null ? "null" : dto.sCveSala) + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) +
                 ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());

                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaExtendedDto> items = new List<AsistenciaExtendedDto>();
                while (dataReader.Read())
                {
                    int aux = 0;
                    AsistenciaExtendedDto item = new AsistenciaExtendedDto();
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sNombreNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sHora = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sNombrePersonaAut = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sAsistencia = DBNullToNotNull.GetString(dataReader, aux++);
                    items.Add(item);
                }
                dataReader.Close();
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - SEARCH_SALIDAS : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Returns the procedure's scalar for one CURP and date as a long; when there is no row,
        /// Convert gives 0.
        /// </summary>
        public long GET_ASISTENCIA_BY_CURP_FECHA(AsistenciaDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_ASISTENCIA_BY_CURP_FECHA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                lClaveSP = "usp_ReadAsistenciasCurpFecha @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());
                long contador = 0;
                contador = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return contador;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - GET_ASISTENCIA_BY_CURP_FECHA : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }


        /// <summary>
        /// Busca en Asistencia los ninos sin salidas
        /// </summary>
        /// <returns>Registros</returns>
        public List<AsistenciaExtendedDto> SEARCH_ALARMA_SIN_SALIDAS_CIERRE(AsistenciaExtendedDto dto)
        {
            // The mes de ingreso is the only filter. Each row yields CURP, name, sala key, sala
            // description and a date.
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ALARMA_SIN_SALIDAS_CIERRE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                lClaveSP = "usp_ReadAsitenciasSinSalidasCierre @p_cMesIngreso = "
                    + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaExtendedDto> items = new List<AsistenciaExtendedDto>();
                while (dataReader.Read())
                {
                    int aux = 0;
                    AsistenciaExtendedDto item = new AsistenciaExtendedDto();
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sNombreNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sCveSala = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sDescSala = DBNullToNotNull.GetString(dataReader, aux++);
                    // The fifth column is read as a DateTime and stored into the nullable dFecha
                    // of the item.
                    item.dFecha = DBNullToNotNull.GetDateTime(dataReader, aux++);
                    items.Add(item);
                }
                dataReader.Close();
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - SEARCH_ALARMA_SIN_SALIDAS_CIERRE : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }


        /// <summary>
        /// Busca en Asistencia los ninos sin salidas
        /// </summary>
        /// <returns>Registros</returns>
        public List<AsistenciaExtendedDto> SEARCH_ALARMA_SIN_SALIDAS(AsistenciaExtendedDto dto)
        {
            // Same single parameter and the same five-column mapping as
            // SEARCH_ALARMA_SIN_SALIDAS_CIERRE, but it calls the procedure without the Cierre
            // suffix.
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ALARMA_SIN_SALIDAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                lClaveSP = "usp_ReadAsitenciasSinSalidas @p_cMesIngreso = "
                    + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaExtendedDto> items = new List<AsistenciaExtendedDto>();
                while (dataReader.Read())
                {
                    int aux = 0;
                    AsistenciaExtendedDto item = new AsistenciaExtendedDto();
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sNombreNino = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sCveSala = DBNullToNotNull.GetString(dataReader, aux++);
                    item.sDescSala = DBNullToNotNull.GetString(dataReader, aux++);
                    item.dFecha = DBNullToNotNull.GetDateTime(dataReader, aux++);
                    items.Add(item);
                }
                dataReader.Close();
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - SEARCH_ALARMA_SIN_SALIDAS : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }


        /// <summary>
        /// Busca los ninos con faltas consecutivas
        /// </summary>
        /// <returns>Registros</returns>
        public List<AsistenciaExtendedDto> SEARCH_ALARMA_FALTAS(AsistenciaExtendedDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ALARMA_FALTAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Both bounds come from nullable ints on the DTO. The log shows null for either
                // bound when it has no value.
                sqlCommand.Parameters.Add(NewInputParameter("@p_inoFaltasInicial", SqlDbType.VarChar, dto.iNumFaltasInicial));
                sqlCommand.Parameters.Add(NewInputParameter("@p_inoFaltasFinal", SqlDbType.VarChar, dto.iNumFaltasFinal));
                lClaveSP = "usp_ReadNinosConFaltasConsecutivas @p_inoFaltasInicial = "
                    + (!dto.iNumFaltasInicial.HasValue ? "null" : dto.iNumFaltasInicial.ToString())
                    + ", @p_inoFaltasFinal = "
                    + (!dto.iNumFaltasFinal.HasValue ? "null" : dto.iNumFaltasFinal.ToString());
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaExtendedDto> items = new List<AsistenciaExtendedDto>();
                AsistenciaExtendedDto item;
                while (dataReader.Read())
                {
                    // Column order here differs from the other alarm queries: the third ordinal is
                    // the fault count (iNumFaltas), read as an int, followed by sala key and
                    // description.
                    int cont = 0;
                    item = new AsistenciaExtendedDto();
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, cont++);
                    item.sNombreNino = DBNullToNotNull.GetString(dataReader, cont++);
                    item.iNumFaltas = DBNullToNotNull.GetInt(dataReader, cont++);
                    item.sCveSala = DBNullToNotNull.GetString(dataReader, cont++);
                    item.sDescSala = DBNullToNotNull.GetString(dataReader, cont++);
                    items.Add(item);
                }
                dataReader.Close();
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - SEARCH_ALARMA_FALTAS : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Runs the scalar SQL function directly in a SELECT, using CommandType.Text rather than a
        /// procedure name, and returns its result as an int.
        /// </summary>
        public int GET_DIAS_FALTANTES_PARA_CUMPLIR_4_ANIOS(DateTime fechaDeNacimiento)
        {
            string lClaveSP = "";
            try
            {
                // The function call is parameterised, so the birth date is bound as
                // @p_dFechaNacimiento rather than spliced into the SQL text.
                SqlCommand sqlCommand = GetNewCommand("Select dbo.fCalcularDiasFaltantesParaCumplir4Anios(@p_dFechaNacimiento)");
                sqlCommand.CommandType = CommandType.Text;
                // The date is sent as VarChar text in day/month/year order: for example, the fifth
                // day of the third month becomes "05/03/..." with a four-digit year. In .NET
                // custom formats "/" is the current culture's date separator, so the exact text
                // depends on the thread culture.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.VarChar, fechaDeNacimiento.ToString("dd/MM/yyyy")));
                // Only the log copy embeds the date literal inside quotes; the executed command
                // still uses the parameter.
                lClaveSP = "Select dbo.fCalcularDiasFaltantesParaCumplir4Anios('" + fechaDeNacimiento.ToString("dd/MM/yyyy") + "')";
                int dias = 0;
                // A missing row converts to 0. A value beyond int range makes Convert.ToInt32
                // throw OverflowException, which is not logged here.
                dias = Convert.ToInt32(sqlCommand.ExecuteScalar());
                return dias;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - GET_DIAS_FALTANTES_PARA_CUMPLIR_4_ANIOS : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Returns the int scalar for one mes de ingreso and CURP; 0 when the procedure returns no
        /// row.
        /// </summary>
        public int GET_ASIST_INCOMPLETA_CURP_BAJA(AsistenciaExtendedDto dto)
        {
            int clave = 0;
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_ASIST_INCOMPLETAS_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_sCurp", SqlDbType.VarChar, dto.sCURPNino));
                // No space separates the procedure name from the first parameter in this log text,
                // so the logged line runs them together.
                lClaveSP = "usp_ReadAsitenciasSinSalidasBaja" +
                    "@p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso.ToString()) +
                    ", @p_sCurp = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino.ToString());
                clave = Convert.ToInt32(sqlCommand.ExecuteScalar());
                return clave;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog(": " + lClaveSP + "| Error: " + e.Message);
                throw e;
            }
        }


        /// <summary>
        /// Busca asistenciao por fecha. 
        /// </summary>
        /// <returns>Registros</returns>
        public List<AsistenciaExtendedDto> SEARCH_ASISTENCIA_POR_FECHA(AsistenciaExtendedDto asistenciaExtendedDto)
        {
            string lClaveSP = "";
            
            try
            {
                // Filters by unidad and a date range, returning name, CURP, birth date, date, hour
                // and consecutive number for each row.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASISTENCIA_POR_FECHA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveUnidad", SqlDbType.VarChar, asistenciaExtendedDto.sCveNumeroUnidad));
                // dFecha.Value throws InvalidOperationException when dFecha is null. That happens
                // before any SQL runs and is not logged, so callers must always set dFecha. .Date
                // moves a value such as 14:35 back to 00:00 of the same day.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, asistenciaExtendedDto.dFecha.Value.Date));
                // The end of the range is read from the input's dFechaNacimiento field and
                // truncated to midnight in the same way, so callers put the end date there.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, asistenciaExtendedDto.dFechaNacimiento.Date));
                // The logged start uses the full default ToString of the nullable date, time
                // included, while the end uses the short date form.
                lClaveSP = string.Format("SP = {0}  Numero Unidad = {1} Fecha Inicio = {2} Fecha Termino = {3}",
                    SP_SEARCH_ASISTENCIA_POR_FECHA, asistenciaExtendedDto.sCveNumeroUnidad, asistenciaExtendedDto.dFecha.ToString(), 
                    asistenciaExtendedDto.dFechaNacimiento.ToShortDateString());
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaExtendedDto> items = new List<AsistenciaExtendedDto>();
                AsistenciaExtendedDto item;
                while (dataReader.Read())
                {
                    int cont = 0;
                    item = new AsistenciaExtendedDto();
                    item.sNombreNino = DBNullToNotNull.GetString(dataReader, cont++);
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, cont++);
                    item.dFechaNacimiento = DBNullToNotNull.GetDateTime(dataReader, cont++);
                    item.dFecha = DBNullToNotNull.GetDateTime(dataReader, cont++);
                    // The fifth column is read as a DateTime and only its time of day is kept as
                    // text. An 08:05:30 value becomes "08:05:30", and any fractional seconds are
                    // appended after a dot.
                    item.sHora = DBNullToNotNull.GetDateTime(dataReader, cont++).TimeOfDay.ToString();
                    item.iConsecutivo = DBNullToNotNull.GetInt(dataReader, cont++);
                    items.Add(item);
                }
                dataReader.Close();
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("SEARCH_ASISTENCIA_POR_FECHA - READ : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Takes no parameters and returns the boolean the verification procedure reports in its
        /// first column.
        /// </summary>
        public bool EXIST_ANY_ASISTENCIA()
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_VERIFY_IS_GUARDERIA_NUEVA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                lClaveSP = SP_VERIFY_IS_GUARDERIA_NUEVA;
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                bool isNuevaGuarderia = false;
                while (dataReader.Read())
                {
                    // Every row overwrites the flag, so with several rows the last one wins; with
                    // no rows the result stays false. A DBNull in column 0 makes Convert.ToBoolean
                    // throw InvalidCastException.
                    isNuevaGuarderia = Convert.ToBoolean(dataReader[0]);
                }
                dataReader.Close();
                return isNuevaGuarderia;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - VERIFY_IS_GUARDERIA_NUEVA : " + lClaveSP + " | Error: " + e.Message);
                // The SqlException is replaced by a plain Exception carrying only its message,
                // with no inner exception. Callers catching SqlException will not see it, and the
                // original stack trace is not attached.
                throw new Exception(e.Message);
            }
        }

        /// <summary>
        /// Verifica que la asistencia  exista entre dos fechas.
        /// </summary>
        public bool EXIST_ANY_ASISTENCIA(DateTime fechaInicio, DateTime fechaFin)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASISTENCIAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInicioCiclo", SqlDbType.DateTime, fechaInicio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, fechaFin));
                lClaveSP = "usp_Pca_ReadAsistencia @p_dFechaInicioCiclo = " + fechaInicio.ToShortDateString() + ", @p_dFechaFinCiclo=" + fechaFin.ToShortDateString();
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                bool exists = false;
                // The loop drains every row just to set the flag. Any row, whatever its content,
                // makes the result true; an empty result gives false.
                while (dataReader.Read())
                {
                    exists = true;
                }
                dataReader.Close();
                return exists;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - INSERT_EJECUCION_CONCENTRADO : " + lClaveSP + " | Error: " + e.Message);
                // As in the parameterless overload, the error reaches callers as a plain Exception
                // with only the database message.
                throw new Exception(e.Message);
            }
        }

        /// <summary>
        /// Busca la ultima asistencia que se hizo por mes. 
        /// </summary>
        /// <returns>Registros</returns>
        public AsistenciaDto GET_ULTIMA_ASISTENCIA_MES(AsistenciaDto asistenciaDto)
        {
            // Reads the date the procedure returns for one mes de ingreso and hands it back inside
            // a new AsistenciaDto; no other field of the returned object is set.
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_ULTIMA_ASISTENCIA_MES);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The mes de ingreso is bound as fixed-length Char here, whereas most methods
                // above bind it as VarChar.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.Char, asistenciaDto.sMesIngreso));
                lClaveSP = "usp_Pca_ReadAsistencia @p_cMesIngreso = " + asistenciaDto.sMesIngreso;
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                // When no row comes back, the returned object still exists but its dFecha keeps
                // the value of a freshly constructed AsistenciaDto, so callers must check it
                // rather than test for a null result.
                AsistenciaDto dto = new AsistenciaDto();
                while (dataReader.Read())
                {
                    // Only ordinal 0 is read; with several rows the last row's date is the one
                    // returned.
                    int aux = 0;
                    dto.dFecha = DBNullToNotNull.GetDateTime(dataReader, aux++);
                }
                dataReader.Close();
                return dto;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - GET_ULTIMA_ASISTENCIA_MES : " + lClaveSP + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        /// <summary>
        /// True when the procedure's scalar for the CURP and date is greater than zero, otherwise
        /// false.
        /// </summary>
        public bool GET_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION(AsistenciaDto dto)
        {
            string lClaveSP = "";
            bool existe = false;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                lClaveSP = "usp_ReadAsistenciaFechaJustificacion @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());
                short contador = 0;
                // A null result converts to 0 and gives false. A count above 32767 makes
                // Convert.ToInt16 throw OverflowException, which is not caught here.
                contador = Convert.ToInt16(sqlCommand.ExecuteScalar());
                if (contador > 0)
                {
                    existe = true;
                }
                return existe;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - GET_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
        }



        /// <summary>
        /// Returns the attendance rows the sync procedure selects, mapping eight columns, including
        /// the bEnviar flag, into AsistenciaDto items.
        /// </summary>
        public List<AsistenciaDto> SEARCH_ASISTENCIAS_SYNC(AsistenciaDto dto)
        {
            string lClaveSP = "";
            // The command is created outside the try block, so a failure while creating it
            // propagates without going through the logging catch.
            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASISTENCIAS_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            lClaveSP = SP_SEARCH_ASISTENCIAS_SYNC;
            SqlDataReader dataReader = null;
            try
            {
                dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaDto> items = new List<AsistenciaDto>();
                while (dataReader.Read())
                {
                    int cont = 0;
                    AsistenciaDto item = new AsistenciaDto();
                    // Eight columns at ordinals 0 to 7. iEsManual and iCveTipoPersona are read as
                    // Int16, so the procedure must return smallint-compatible values at ordinals 4
                    // and 6.
                    item.iConsecutivo = DBNullToNotNull.GetInt(dataReader, cont++);
                    item.dFecha = DBNullToNotNull.GetDateTime(dataReader, cont++);
                    item.sMesIngreso = DBNullToNotNull.GetString(dataReader, cont++);
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, cont++);
                    item.iEsManual = DBNullToNotNull.GetInt16(dataReader, cont++);
                    item.sHora = DBNullToNotNull.GetString(dataReader, cont++);
                    item.iCveTipoPersona = DBNullToNotNull.GetInt16(dataReader, cont++);
                    item.bEnviar = DBNullToNotNull.GetBool(dataReader, cont++);
                    items.Add(item);
                }
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - SEARCH_ASISTENCIAS_SYNC : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
            finally
            {
                // The finally block closes the reader on both the success path and the error path.
                // The reader must be closed before another command runs on the same connection.
                if (dataReader != null && !dataReader.IsClosed)
                {
                    dataReader.Close();
                }
            }
        }

        /// <summary>
        /// Same eight-column mapping as SEARCH_ASISTENCIAS_SYNC, but the procedure is chosen by
        /// estatus.
        /// </summary>
        public List<AsistenciaDto> SEARCH_ASISTENCIAS_SYNC_ENVIOS(int estatus)
        {
            string lClaveSP = "";
            String SP;
            // Only an estatus of exactly 1 selects the bitacora procedure; 0, 2, negatives and any
            // other value all run usp_ReadSyncAsistenciasEnvios.
            if (estatus == 1)
            {
                SP = "usp_ReadSyncAsistenciasBitacoraEnvios";
            } else
            {
                SP = "usp_ReadSyncAsistenciasEnvios";
            }

            SqlCommand sqlCommand = GetNewCommand(SP);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            lClaveSP = SP;
            SqlDataReader dataReader = null;
            try
            {
                dataReader = sqlCommand.ExecuteReader();
                List<AsistenciaDto> items = new List<AsistenciaDto>();
                while (dataReader.Read())
                {
                    int cont = 0;
                    AsistenciaDto item = new AsistenciaDto();
                    item.iConsecutivo = DBNullToNotNull.GetInt(dataReader, cont++);
                    item.dFecha = DBNullToNotNull.GetDateTime(dataReader, cont++);
                    item.sMesIngreso = DBNullToNotNull.GetString(dataReader, cont++);
                    item.sCURPNino = DBNullToNotNull.GetString(dataReader, cont++);
                    item.iEsManual = DBNullToNotNull.GetInt16(dataReader, cont++);
                    item.sHora = DBNullToNotNull.GetString(dataReader, cont++);
                    item.iCveTipoPersona = DBNullToNotNull.GetInt16(dataReader, cont++);
                    item.bEnviar = DBNullToNotNull.GetBool(dataReader, cont++);
                    items.Add(item);
                }
                return items;
            }
            catch (SqlException e)
            {
                // The log label reads SEARCH_ASISTENCIAS_SYNC here too; lClaveSP holds the
                // procedure actually chosen, which tells the two cases apart.
                CommonLogger.EscribeLog("AsistenciaDao - SEARCH_ASISTENCIAS_SYNC : " + lClaveSP + " | Error: " + e.Message);
                throw e;
            }
            finally
            {
                if (dataReader != null && !dataReader.IsClosed)
                {
                    dataReader.Close();
                }
            }
        }

        /// <summary>
        /// Actualiza a la Asistencia para marcarla como enviada.
        /// </summary>
        /// <param name="dto">Objeto con datos a actualizar</param>
        public bool UPDATE_ASISTENCIA_SYNC(AsistenciaDto dto)
        {
            string lClaveSP = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ASISTENCIAS_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The four key values, consecutivo, fecha, mes de ingreso and CURP, are the same
                // fields SEARCH_ASISTENCIAS_SYNC fills in each item, so an item from that list
                // carries everything this update binds.
                sqlCommand.Parameters.Add(NewInputParameter("@pConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                sqlCommand.Parameters.Add(NewInputParameter("@pFecha", SqlDbType.DateTime, dto.dFecha));
                sqlCommand.Parameters.Add(NewInputParameter("@pMesIngreso", SqlDbType.Char, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@pCURPNino", SqlDbType.Char, dto.sCURPNino));
                // In this log text the @pConsecutivo slot prints the CURP, not iConsecutivo, so
                // logged lines show the CURP twice.
                lClaveSP = "usp_UpdateSyncAsistencias @pConsecutivo = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @pFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.ToString()) +
                    ", @pMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
                    ", @pCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                bool result = false;
                // The row count is stored but not checked. The method returns true even when zero
                // rows matched the keys.
                int resultado = sqlCommand.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("AsistenciaDao - UPDATE_ASISTENCIA_SYNC : " + lClaveSP + " | Error: " + e.Message);
                // The rethrown plain Exception carries the same text that was logged, call
                // parameters included, but not the original SqlException as its inner exception.
                throw new Exception("AsistenciaDao - UPDATE_ASISTENCIA_SYNC : " + lClaveSP + " | Error: " + e.Message );
            }
        }
    }
}
