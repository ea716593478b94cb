/*
 * Reads and writes child records through SQL Server stored procedures, one public method per
 * procedure, looking records up mostly by CURP or NSS. Each method asks the inherited
 * GetNewCommand for a command and marks it as a stored procedure. It then adds named inputs
 * through NewInputParameter, runs the command, and copies result columns by fixed position (or by
 * name in one case) into DTOs through DBNullToNotNull. The connection and transaction come in
 * through the constructor and are handed to AbstractDao, so the caller decides when work is
 * committed. On an SqlException every method writes a text form of the call to CommonLogger and
 * rethrows; most methods rethrow it unchanged, and the two sync methods wrap it in a plain
 * Exception.
 */
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using NinoExtendedDto = BELDETOR.Dto.Expediente.NinoExtendedDto;

namespace BELDETOR.Dao
{
	/// <summary>
	/// Holds no state of its own beyond what the base class receives, so every method depends only
	/// on the connection and transaction given at construction.
	/// </summary>
	public class NinoDao : AbstractDao
    {
        /// <summary>
        /// Each constant is a stored procedure name used by exactly one method below; the readers
        /// that consume results depend on the column order each procedure returns, so changing a
        /// procedure's SELECT list means changing the matching ordinals here.
        /// </summary>
        private const string SP_GET_NINO_BY_CURP = "usp_ReadNinoAll";

        private const string SP_UPDATE_NINO = "usp_UpdateNino";

        private const string SP_INSERT_NINO = "usp_CreateNino";
        
		private const string SP_DELETE_NINO = "usp_DeleteNino";
        
		private const string SP_UPDATE_CURP_NINO = "usp_UpdateCambiaCURP";
        
		private const string SP_SEARCH_NINO_CURP_BY_ESTATUS = "usp_ReadNinoBusca";
        
		private const string SP_GET_DESCESTATUS_BY_CURP = "usp_ReadNinoEstatus";
        
		private const string SP_GET_DESCSALA_BY_CURP = "usp_ReadNumeroSalaByCurp";
        
		private const string SP_GET_REPORTE_CONTROL_PESO = "usp_ReadNinoExamenMedico";
        
		private const string SP_SEARCH_NINO_BY_NSS_ESTATUS = "usp_ReadNinoNss";
        
		private const string SP_GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR = "usp_ReadDatosNino";
        
		private const string SP_SEARCH_NINO_BY_ESTATUS = "usp_ReadNinoCveEst";
        
		private const string SP_SEARCH_REPORTE_EXP_CEDULA = "usp_ReadReporteCedula";
        
		private const string SP_SEARCH_REPORTE_EXP_CEDULA_X_CURP = "usp_ReadautorizadosXcurp";
        
		private const string SP_SEARCH_NINO_CURP_NOMBRE_BY_SALA = "usp_ReadNomCurpSala";
        
		private const string SP_SEARCH_NINO_REPORTE_MADRE_DRARONO = "usp_ReadNinoMenorDepen";
        
		private const string SP_COUNT_NINOS_X_NSS = "usp_ReadNinoNssCount";
        
		private const string SP_SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO = "usp_ReadIngresosSemanales";
        
		private const string SP_UPDATE_ESTATUS_NINO = "usp_UpdateEstatusNino";
        
		private const string SP_SEARCH_NINOS_BAJA_PROGRAMADA = "usp_ReadNinosconBajaProgramada";
        
		private const string SP_SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS = "usp_ReadNinosconBajaFaltasConsecutivas";
        
		private const string SP_GET_FECHA_NACIMIENTO_BY_CURP = "usp_ReadNinoFechanacimiento";

		/// <summary>
		/// This procedure and SP_UPDATE_NINO_SYNC back the pair of sync methods at the end of the
		/// class, which handle errors differently from the rest.
		/// </summary>
		private const string SP_SEARCH_NINOS_SYNC = "usp_ReadSyncNinos";

		private const string SP_UPDATE_NINO_SYNC =  "usp_UpdateSyncNinos";

        private const string SP_VALIDA_EDAD_NINO_INSCRIPCION = "usp_ReadValidaEdadInscripcion";

		private const string SP_SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR = "usp_ReadPersonasCapturoHuellaDactilar";


		#region Contructors

		/// <summary>
		/// Opening the connection, beginning or committing the transaction and disposing them stay
		/// with the caller; this constructor only forwards both objects to AbstractDao.
		/// </summary>
		public NinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region Metodos

        #region GET
        /// <summary>
        /// Returns the full child record for dto.sCURPNino, or null unless the procedure returns
        /// exactly one row; only sCURPNino is read from the argument.
        /// </summary>
        public NinoDto GET_NINO_BY_CURP(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                NinoDto dtoRet = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_NINO_BY_CURP);


                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // This text exists only for the log message in the catch block; the command itself
                // is sent with the typed parameter above, not with this string.
                sqlExec = SP_GET_NINO_BY_CURP + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                int rows = 0;

                // The reader must be closed before another command runs on the same connection
                // when multiple active result sets are not enabled, which is why the close below
                // comes before the row-count check.
                SqlDataReader dr = sqlCommand.ExecuteReader();

                // A single DTO is reused for every row, so with several rows its fields end up
                // holding the last row's values; the row count below then discards it anyway.
                NinoDto dtoNew = new NinoDto();

                while (dr.Read())
                {
                    // The index starts at zero for each row and advances once per column, so the
                    // assignment order below must match the procedure's column order exactly:
                    // surname, CURP, second surname, name, birth date, enrolment date, NSS,
                    // gender, status, modification number, photo.
                    int i = 0;

                    dtoNew.sApellidoPaterno = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sCURPNino = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sApellidoMaterno = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sNombre = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, i++);

                    dtoNew.dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, i++);

                    dtoNew.sNSS = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sGenero = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.siCveEstatus = DBNullToNotNull.GetInt16(dr, i++);

                    dtoNew.iNumeroModificacion = DBNullToNotNull.GetInt(dr, i++);

			        dtoNew.btFoto = DBNullToNotNull.GetByte(dr, i++);

                    rows++;
                }
                dr.Close();

                // Exactly one row is the only case that yields a record: zero rows (unknown CURP)
                // returns null, and two rows also returns null even though dtoNew was filled from
                // the second one.
                if (rows == 1)
                {
                    dtoRet = dtoNew;
                }
                else
                {
                    dtoRet = null;
                }

                return dtoRet;
            }
            catch (SqlException sqlEx)
            {
                // Only SqlException is caught here; any other exception, such as a cast failure
                // inside DBNullToNotNull, leaves the method without being logged.
                CommonLogger.EscribeLog("NinoDao - GET_NINO_BY_CURP : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region UPDATE
        /// <summary>
        /// Sends every column of the DTO to the update procedure and returns true once the call
        /// finishes without an SqlException; the record is identified on the database side from the
        /// CURP among these inputs.
        /// </summary>
        public bool UPDATE_NINO(NinoDto dto)
        {
            string sqlExec = string.Empty;

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_NINO);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // Parameters are added in a different order than in INSERT_NINO; SqlClient binds
                // stored procedure parameters by name, so the order of these Add calls does not
                // affect which value reaches which argument.
                sqlCommand.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));

                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));

                sqlCommand.Parameters.Add(NewInputParameter("@p_iNumeroModificacion", SqlDbType.Int, dto.iNumeroModificacion));

                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));

                // An unset enrolment date, meaning DateTime.MinValue or no value, is sent as null;
                // otherwise the value goes through ToString and DateTime.Parse and is sent as a
                // ToShortDateString string in the current culture, dropping any time of day before
                // the provider converts it to the DateTime parameter.
                if (dto.dFechaInscripcion == DateTime.MinValue || dto.dFechaInscripcion == null)
                    sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, null));
                else
                    sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, DateTime.Parse(dto.dFechaInscripcion.ToString()).ToShortDateString()));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));

                // Built after all parameters so the log shows the values actually bound; dates
                // appear as short date strings and the photo appears as its type name, not its
                // bytes.
                sqlExec = SP_UPDATE_NINO + " @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString()) + ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) + ", @p_iNumeroModificacion = " + (dto.iNumeroModificacion == null ? "null" : dto.iNumeroModificacion.ToString()) + ", @p_dFechaNacimiento = " + (!dto.dFechaNacimiento.HasValue  ? "null" : dto.dFechaNacimiento.Value.ToShortDateString()) + ", @p_dFechaInscripcion = " + (!dto.dFechaInscripcion.HasValue ? "null" : dto.dFechaInscripcion.Value.ToShortDateString()) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero);

                bool blnRet = false;

                // The affected-row count is read but not checked, so an update that matches no row
                // still reaches the true result below.
                int rows = sqlCommand.ExecuteNonQuery();

                blnRet = true;

                return blnRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - UPDATE_NINO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region INSERT
        /// <summary>
        /// Inserts a new child row from all DTO fields and returns true when the procedure
        /// completes without an SqlException; a duplicate key or constraint violation surfaces as
        /// the logged and rethrown SqlException.
        /// </summary>
        public bool INSERT_NINO(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_NINO);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));

                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));

                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));

                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));

                sqlCommand.Parameters.Add(NewInputParameter("@p_iNumeroModificacion", SqlDbType.Int, dto.iNumeroModificacion));

                sqlCommand.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));

                // Unlike the other fields, sNSS is concatenated without a null check; string
                // concatenation turns a null into an empty string, so a missing NSS shows as blank
                // rather than the word null in the log.
                sqlExec = SP_INSERT_NINO + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_dFechaNacimiento = " + (!dto.dFechaNacimiento.HasValue ? "null" : dto.dFechaNacimiento.Value.ToShortDateString()) + ", @p_dFechaInscripcion = " + (!dto.dFechaInscripcion.HasValue ? "null" : dto.dFechaInscripcion.Value.ToShortDateString()) + ", @p_cNSS = " + dto.sNSS + ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero.ToString()) + ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) + ", @p_iNumeroModificacion = " + (dto.iNumeroModificacion == null ? "null" : dto.iNumeroModificacion.ToString()) + " @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString());

                bool blnRet = false;

                // The returned row count is not inspected, so the boolean result reflects only
                // that no SqlException was raised.
                int rows = sqlCommand.ExecuteNonQuery();

                blnRet = true;

                return blnRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - INSERT_NINO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region DELETE
        /// <summary>
        /// Removes the child identified by dto.sCURPNino; the result is true even when no row
        /// matched, because only an SqlException changes the outcome.
        /// </summary>
        public bool DELETE_NINO(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_NINO);


                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sqlExec = SP_DELETE_NINO + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool blnRet = false;

                int rows = sqlCommand.ExecuteNonQuery();

                blnRet = true;

                return blnRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - DELETE_NINO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region UPDATE_CURP_NINO
        /// <summary>
        /// Replaces a child's CURP: dto.sCURP supplies the current value and dto.sCURPNino the new
        /// one, both on the Inscripcion variant of NinoExtendedDto.
        /// </summary>
        public bool UPDATE_CURP_NINO(BELDETOR.Dto.Inscripcion.NinoExtendedDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_CURP_NINO);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // Swapping these two properties would rename in the opposite direction, so the old
                // CURP must be in sCURP and the new one in sCURPNino before calling.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNinoVieja", SqlDbType.VarChar, dto.sCURP));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNinoNueva", SqlDbType.VarChar, dto.sCURPNino));

                
                sqlExec = SP_UPDATE_CURP_NINO + " @p_cCURPNinoVieja = " + (dto.sCURP == null ? "null" : dto.sCURP) + ", @p_cCURPNinoNueva = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool blnRet = false;

                int rows = sqlCommand.ExecuteNonQuery();

                blnRet = true;

                return blnRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - UPDATE_CURP_NINO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_NINO_CURP_BY_ESTATUS
        /// <summary>
        /// Runs a filtered search whose behaviour is selected by dto.iOpcion and returns one
        /// NinoDto per row, with only CURP and the three name parts filled.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_CURP_BY_ESTATUS(NinoExtendedDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_CURP_BY_ESTATUS);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The option is sent as an Int; how each option value changes the filter is
                // decided inside the procedure, not here.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cOpcion", SqlDbType.Int, dto.iOpcion));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Month and year are sent as VarChar even though the DTO members have
                // numeric-style names, so the procedure receives their text form.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.VarChar, dto.iMes));

                sqlCommand.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.iAnio));

                // The log text covers option, names and CURP but leaves out month and year, so a
                // logged failure does not show those two inputs.
                sqlExec = SP_SEARCH_NINO_CURP_BY_ESTATUS + " @p_cOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString()) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
				SqlDataReader dr = sqlCommand.ExecuteReader();

				// An empty list, never null, is returned when the search matches nothing.
				List<NinoDto> ninos = new List <NinoDto>();


				while (dr.Read())
                {
                    int i = 0;
                    // A fresh DTO is created per row here, unlike the single-record getters, so
                    // each list entry keeps its own values.
                    NinoDto nino = new NinoDto();
                    nino.sCURPNino = DBNullToNotNull.GetString(dr, i++);

                    nino.sApellidoPaterno = DBNullToNotNull.GetString(dr, i++);

                    nino.sApellidoMaterno = DBNullToNotNull.GetString(dr, i++);

                    nino.sNombre = DBNullToNotNull.GetString(dr, i++);

                    ninos.Add(nino);
                }
                dr.Close();
                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_CURP_BY_ESTATUS : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region GET_DESCESTATUS_BY_CURP
        /// <summary>
        /// Returns the status description for dto.sCURPNino as a single scalar value.
        /// </summary>
        public string GET_DESCESTATUS_BY_CURP(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_DESCESTATUS_BY_CURP);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sqlExec = SP_GET_DESCESTATUS_BY_CURP + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                string descEstatus = "";
                // ExecuteScalar yields null when there are no rows and DBNull when the first
                // column is NULL; Convert.ToString turns both into an empty string, so an unknown
                // CURP returns an empty string rather than null.
                descEstatus = Convert.ToString(sqlCommand.ExecuteScalar());

                return descEstatus;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - GET_DESCESTATUS_BY_CURP : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region GET_DESCSALA_BY_CURP
        /// <summary>
        /// Returns the room value for dto.sCURPNino from the first column of the first row, with
        /// the same empty-string result when nothing is found.
        /// </summary>
        public string GET_DESCSALA_BY_CURP(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_DESCSALA_BY_CURP);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sqlExec = SP_GET_DESCSALA_BY_CURP + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                string descSala = "";

                // Any extra rows or columns returned by the procedure are ignored because
                // ExecuteScalar reads only the first cell.
                descSala = Convert.ToString(sqlCommand.ExecuteScalar());

                return descSala;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - GET_DESCSALA_BY_CURP : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region GET_REPORTE_CONTROL_PESO
        /// <summary>
        /// Builds the weight-and-height report record for one child, returning null unless exactly
        /// one row comes back.
        /// </summary>
        public NinoExtendedDto GET_REPORTE_CONTROL_PESO(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                // Intake weight and height arrive as text columns and are converted below, so
                // these locals hold the raw strings for the current row.
                string p_nPesoIngreso, p_nTallaIngreso;
                decimal result;

                NinoExtendedDto dtoRet = null;

                SqlCommand sqlCommand = GetNewCommand(SP_GET_REPORTE_CONTROL_PESO);


                sqlCommand.CommandType = CommandType.StoredProcedure;

			    sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar,dto.sCURPNino));

                sqlExec = SP_GET_REPORTE_CONTROL_PESO + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                int rows = 0;

                SqlDataReader dr = sqlCommand.ExecuteReader();

                NinoExtendedDto dtoNew = new NinoExtendedDto();

                while (dr.Read())
                {
                    int i = 0;

                    dtoNew.sNombre = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sGenero = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, i++);

                    // Perinatal weight is read as a decimal while perinatal height stays a string,
                    // matching the column types the procedure returns.
                    dtoNew.nPesoPerinatal = DBNullToNotNull.GetDecimal(dr, i++);

                    dtoNew.dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, i++);

                    dtoNew.sTallaPerinatal = DBNullToNotNull.GetString(dr, i++);

				    p_nPesoIngreso = DBNullToNotNull.GetString(dr, i++);

				    p_nTallaIngreso = DBNullToNotNull.GetString(dr, i++);

				    // The string is parsed twice, once to test and once to assign; both use the
				    // current culture, so text such as 12.5 gives 12.5 where the decimal separator
				    // is a point, while empty or non-numeric text falls back to 0.
				    if (decimal.TryParse(p_nPesoIngreso, out result))
					    dtoNew.nPesoIngreso = decimal.Parse(p_nPesoIngreso);
				    else
					    dtoNew.nPesoIngreso = 0.0M;

				    // Same rule for height: unparseable text such as an empty string stores 0
				    // instead of throwing.
				    if (decimal.TryParse(p_nTallaIngreso, out result))
					    dtoNew.nTallaIngreso = decimal.Parse(p_nTallaIngreso);
				    else
					    dtoNew.nTallaIngreso = 0.0M;

				    // The month comes after the two text columns, so the ordinal counter reaches
				    // it only after both intake values have been read.
				    dtoNew.iMes = DBNullToNotNull.GetInt(dr, i++);

                    rows++;
                }
                dr.Close();

                // As in the other single-record reads, zero or several rows give null and only one
                // row returns the filled DTO.
                if (rows == 1)
                {
                    dtoRet = dtoNew;
                }
                else
                {
                    dtoRet = null;
                }

                return dtoRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - GET_REPORTE_CONTROL_PESO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_NINO_BY_NSS_ESTATUS
        /// <summary>
        /// Lists children matching both a status and an NSS, returning an empty list when none
        /// match.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_BY_NSS_ESTATUS(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_BY_NSS_ESTATUS);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The status is bound as TinyInt here, while the insert and update send the same
                // property as SmallInt.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.siCveEstatus));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                sqlExec = SP_SEARCH_NINO_BY_NSS_ESTATUS + " @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                List<NinoDto> ninos = new List<NinoDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    int i = 0;
                    NinoDto nino = new NinoDto();

					// Column order for this procedure starts with the two surnames and the name,
					// then CURP, which differs from the order used by GET_NINO_BY_CURP.
					nino.sApellidoPaterno = DBNullToNotNull.GetString(dr, i++);

					nino.sApellidoMaterno = DBNullToNotNull.GetString(dr, i++);

					nino.sNombre = DBNullToNotNull.GetString(dr, i++);

					nino.sCURPNino = DBNullToNotNull.GetString(dr, i++);

					nino.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, i++);

					nino.dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, i++);

					nino.sNSS = DBNullToNotNull.GetString(dr, i++);

					nino.sGenero = DBNullToNotNull.GetString(dr, i++);

					nino.siCveEstatus = DBNullToNotNull.GetInt16(dr, i++);

					ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_BY_NSS_ESTATUS : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR
        /// <summary>
        /// Reads name, surnames, room and the two dates for the certificate report of one child;
        /// returns null unless exactly one row is found.
        /// </summary>
        public NinoExtendedDto GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                NinoExtendedDto dtoRet = null;

                SqlCommand sqlCommand = GetNewCommand(SP_GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR);


                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The parameter name here is spelled @p_cCurpnino, so it must stay identical to
                // the procedure's declared argument name for binding to work.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar,dto.sCURPNino));

                sqlExec = SP_GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR + " @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                int rows = 0;

                SqlDataReader dr = sqlCommand.ExecuteReader();

                NinoExtendedDto dtoNew = new NinoExtendedDto();

                while (dr.Read())
                {
                    int i = 0;

                    dtoNew.sNombre = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sApellidoPaterno = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sApellidoMaterno = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.sCveNumeroSala = DBNullToNotNull.GetString(dr, i++);

                    dtoNew.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, i++);

                    dtoNew.dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, i++);

                    rows++;
                }
                dr.Close();

                if (rows == 1)
                {
                    dtoRet = dtoNew;
                }
                else
                {
                    dtoRet = null;
                }

                return dtoRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_NINO_BY_ESTATUS
        /// <summary>
        /// Lists children with the given status, filling only CURP and name in each DTO.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_BY_ESTATUS(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_BY_ESTATUS);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The status is bound as Int for this procedure, a third width compared with the
                // TinyInt and SmallInt used elsewhere.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.Int, dto.siCveEstatus));

                sqlExec = SP_SEARCH_NINO_BY_ESTATUS + " @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString());

                List<NinoDto> ninos = new List<NinoDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {

                    int i = 0; 
                    NinoDto nino = new NinoDto();

					nino.sCURPNino = DBNullToNotNull.GetString(dr, i++);

					nino.sNombre = DBNullToNotNull.GetString(dr, i++);

					ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_BY_ESTATUS : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_REPORTE_EXP_CEDULA
        /// <summary>
        /// Returns the full record sheet rows for one child, including the insured person's and the
        /// employer's details, in one DTO per row.
        /// </summary>
        public List<ReporteExpedienteCedulaMenorDto> SEARCH_REPORTE_EXP_CEDULA(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_REPORTE_EXP_CEDULA);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                sqlExec = SP_SEARCH_REPORTE_EXP_CEDULA + " @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                List<ReporteExpedienteCedulaMenorDto> ninos = new List<ReporteExpedienteCedulaMenorDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    #region New Dto
                    // Columns are read by literal ordinals 0 through 19, so the procedure must
                    // return exactly this order; any DBNull string becomes whatever
                    // DBNullToNotNull.GetString substitutes.
                    ReporteExpedienteCedulaMenorDto nino = new ReporteExpedienteCedulaMenorDto()
                    #endregion
                    #region Setting Properties
                    {
                        sCveUnidadMedica = DBNullToNotNull.GetString(dr, 0),
                        dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, 1),
                        sCveNumeroSala = DBNullToNotNull.GetString(dr, 2),
                        sDescSala = DBNullToNotNull.GetString(dr, 3),
                        sPaternoNino = DBNullToNotNull.GetString(dr, 4),
                        sMaternoNino = DBNullToNotNull.GetString(dr, 5),
                        sNombre = DBNullToNotNull.GetString(dr, 6),
                        dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, 7),
                        sCURPnino = DBNullToNotNull.GetString(dr, 8),
                        sNSS = DBNullToNotNull.GetString(dr, 9),
                        sCURPasegurado = DBNullToNotNull.GetString(dr, 10),
                        sPaternoAse = DBNullToNotNull.GetString(dr, 11),
                        sMaternoAse = DBNullToNotNull.GetString(dr, 12),
                        sNombreAse = DBNullToNotNull.GetString(dr, 13),
                        sDomicilio = DBNullToNotNull.GetString(dr, 14),
                        sTelefonoAse = DBNullToNotNull.GetString(dr, 15),
                        sRazonSocial = DBNullToNotNull.GetString(dr, 16),
                        sDomicilioEmpresa = DBNullToNotNull.GetString(dr, 17),
                        sJornada = DBNullToNotNull.GetString(dr, 18),
                        sTelefono = DBNullToNotNull.GetString(dr, 19)
                    };
                    #endregion

                    ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_REPORTE_EXP_CEDULA : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_REPORTE_EXP_CEDULA_X_CURP
        /// <summary>
        /// Returns a reduced record-sheet view for one child with names, CURP, address and two
        /// phone numbers.
        /// </summary>
        public List<ReporteExpedienteCedulaMenorDto> SEARCH_REPORTE_EXP_CEDULA_X_CURP(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_REPORTE_EXP_CEDULA_X_CURP);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                sqlExec = SP_SEARCH_REPORTE_EXP_CEDULA_X_CURP + " @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                List<ReporteExpedienteCedulaMenorDto> ninos = new List<ReporteExpedienteCedulaMenorDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    #region New Dto
                    // Only seven properties are set, read from ordinals 0 to 6; the remaining
                    // report fields keep their default values.
                    ReporteExpedienteCedulaMenorDto nino = new ReporteExpedienteCedulaMenorDto()
                    #endregion
                    #region Setting Properties
                    {
                        sNombre = DBNullToNotNull.GetString(dr, 0),
                        sPaternoNino = DBNullToNotNull.GetString(dr, 1),
                        sMaternoNino = DBNullToNotNull.GetString(dr, 2),
                        sCURPnino = DBNullToNotNull.GetString(dr, 3),
                        sDomicilio = DBNullToNotNull.GetString(dr, 4),
                        sTelefonoAse = DBNullToNotNull.GetString(dr, 5),
                        sTelefono = DBNullToNotNull.GetString(dr, 6)
                    };
                    #endregion

                    ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_REPORTE_EXP_CEDULA_X_CURP : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_NINO_CURP_NOMBRE_BY_SALA
        /// <summary>
        /// Searches children by intake month, room and name parts, returning name parts, CURP and
        /// the full name built by the procedure.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_NINO_CURP_NOMBRE_BY_SALA(NinoExtendedDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_CURP_NOMBRE_BY_SALA);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // All six filters are always sent, null ones included; whether a null filter means
                // match everything is decided by the procedure.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));

                // The verbatim prefix on the first literal has no effect on its content, so the
                // log text is assembled exactly like the other methods' messages.
                sqlExec = SP_SEARCH_NINO_CURP_NOMBRE_BY_SALA + @" @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) 
                    + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) 
                    + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) 
                    + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) 
                    + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) 
                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre);

                List<NinoExtendedDto> ninos = new List<NinoExtendedDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    #region New Dto
                    NinoExtendedDto nino = new NinoExtendedDto()
                    #endregion
                    #region Setting Properties
                    {
                        sNombre = DBNullToNotNull.GetString(dr, 0),
                        sApellidoPaterno = DBNullToNotNull.GetString(dr, 1),
                        sApellidoMaterno = DBNullToNotNull.GetString(dr, 2),
                        sCURPNino = DBNullToNotNull.GetString(dr, 3),
                        sNombreCompleto = DBNullToNotNull.GetString(dr, 4)
                    };
                    #endregion

                    ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_CURP_NOMBRE_BY_SALA : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_NINO_REPORTE_MADRE_DRARONO
        /// <summary>
        /// Lists all children registered under dto.sNSS, one DTO per row with identity, dates,
        /// gender and status.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_REPORTE_MADRE_DRARONO(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_REPORTE_MADRE_DRARONO);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                sqlExec = SP_SEARCH_NINO_REPORTE_MADRE_DRARONO + " @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                List<NinoDto> ninos = new List<NinoDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    #region New Dto
                    // Ordinals 0 to 8 map surnames, name, CURP, both dates, NSS, gender and status
                    // in the order the procedure returns them.
                    NinoDto nino = new NinoDto()
                    #endregion
                    #region Setting Properties
                    {
                        sApellidoPaterno = DBNullToNotNull.GetString(dr, 0),
                        sApellidoMaterno = DBNullToNotNull.GetString(dr, 1),
                        sNombre = DBNullToNotNull.GetString(dr, 2),
                        sCURPNino = DBNullToNotNull.GetString(dr, 3),
                        dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, 4),
                        dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, 5),
                        sNSS = DBNullToNotNull.GetString(dr, 6),
                        sGenero = DBNullToNotNull.GetString(dr, 7),
                        siCveEstatus = DBNullToNotNull.GetInt16(dr, 8)
                    };
                    #endregion

                    ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_REPORTE_MADRE_DRARONO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region COUNT_NINOS_X_NSS
        /// <summary>
        /// Returns how many children the procedure counts for dto.sNSS.
        /// </summary>
        public long COUNT_NINOS_X_NSS(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_COUNT_NINOS_X_NSS);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                sqlExec = SP_COUNT_NINOS_X_NSS + " @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                long count = 0;

                // Convert.ToInt64 turns a null scalar, meaning no rows, into 0, while a DBNull
                // first cell would raise an InvalidCastException that this catch does not handle.
                count = Convert.ToInt64(sqlCommand.ExecuteScalar());

                return count;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - COUNT_NINOS_X_NSS : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO
        /// <summary>
        /// Produces the new-enrolment report rows for the given delegation, unit, room, shift and
        /// start value, one DTO per child.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO(NinoExtendedDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));

                sqlCommand.Parameters.Add(NewInputParameter("@p_cInicioReporte", SqlDbType.VarChar, dto.sInicioReporte));

                // A CommandTimeout of 0 means SqlClient waits indefinitely for this report, so a
                // slow query blocks the caller instead of failing with a timeout.
                sqlCommand.CommandTimeout = 0;

                sqlExec = SP_SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) + ", @p_cInicioReporte = " + (dto.sInicioReporte == null ? "null" : dto.sInicioReporte);

                List<NinoExtendedDto> ninos = new List<NinoExtendedDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {

                    #region New Dto
                    // Each row provides full name, birth and enrolment dates, intake month and
                    // room description, read by ordinals 0 to 4.
                    NinoExtendedDto nino = new NinoExtendedDto()
                    #endregion
                    #region Setting Properties
                    {
                        sNombreCompleto = DBNullToNotNull.GetString(dr, 0),
                        dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, 1),
                        dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, 2),
                        sMesIngreso = DBNullToNotNull.GetString(dr, 3),
                        sDescSala = DBNullToNotNull.GetString(dr, 4)
                    };
                    #endregion

                    ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region UPDATE_ESTATUS_NINO
        /// <summary>
        /// Runs the status-update procedure with no inputs, so which children change is decided
        /// entirely on the database side; returns true when no SqlException occurs.
        /// </summary>
        public bool UPDATE_ESTATUS_NINO()
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ESTATUS_NINO);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlExec = SP_UPDATE_ESTATUS_NINO;

                bool blnRet = false;

                // The row count from ExecuteNonQuery is not used, so the method cannot report how
                // many statuses changed.
                int rows = sqlCommand.ExecuteNonQuery();

                blnRet = true;

                return blnRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - UPDATE_ESTATUS_NINO : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_NINOS_BAJA_PROGRAMADA
        /// <summary>
        /// Lists children the procedure returns for scheduled withdrawal, with each DTO holding
        /// only CURP and status code.
        /// </summary>
        public List<NinoDto> SEARCH_NINOS_BAJA_PROGRAMADA()
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINOS_BAJA_PROGRAMADA);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlExec = SP_SEARCH_NINOS_BAJA_PROGRAMADA;

                List<NinoDto> ninos = new List<NinoDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    #region New Dto
                    NinoDto nino = new NinoDto()
                    #endregion
                    #region Setting Properties
                    {
                        sCURPNino = DBNullToNotNull.GetString(dr, 0),
                        siCveEstatus = DBNullToNotNull.GetInt16(dr, 1)
                    };
                    #endregion

                    ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINOS_BAJA_PROGRAMADA : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS
        /// <summary>
        /// Same shape as the scheduled-withdrawal list, CURP and status per row, but filled from
        /// the consecutive-absence procedure.
        /// </summary>
        public List<NinoDto> SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS()
        {
            string sqlExec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlExec = SP_SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS;

                List<NinoDto> ninos = new List<NinoDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    #region New Dto
                    NinoDto nino = new NinoDto()
                    #endregion
                    #region Setting Properties
                    {
                        sCURPNino = DBNullToNotNull.GetString(dr, 0),
                        siCveEstatus = DBNullToNotNull.GetInt16(dr, 1)
                    };
                    #endregion

                    ninos.Add(nino);
                }
                dr.Close();

                return ninos;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #region GET_FECHA_NACIMIENTO_BY_CURP
        /// <summary>
        /// Returns a DTO holding only the birth date for dto.sCURPNino, or null unless exactly one
        /// row is found.
        /// </summary>
        public NinoDto GET_FECHA_NACIMIENTO_BY_CURP(NinoDto dto)
        {
            string sqlExec = string.Empty;
            try
            {
                NinoDto dtoRet = null;

                SqlCommand sqlCommand = GetNewCommand(SP_GET_FECHA_NACIMIENTO_BY_CURP);
                
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // sqlExec is never assigned in this method, so a logged failure shows an empty
                // call text followed by the error message.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPnino", SqlDbType.VarChar, dto.sCURPNino));

                int rows = 0;

                SqlDataReader dr = sqlCommand.ExecuteReader();
                
                NinoDto dtoNew = new NinoDto();

                while (dr.Read())
                {
                    int i = 0;
                    
                    // Only the first column is read; every other property of the returned DTO
                    // keeps its default value.
                    dtoNew.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, i++);

                    rows++;
                }
                dr.Close();

                if (rows == 1)
                {
                    dtoRet = dtoNew;
                }
                else
                {
                    dtoRet = null;
                }

                return dtoRet;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - GET_FECHA_NACIMIENTO_BY_CURP : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Asks the database whether the birth date fits the room at the enrolment date, returning
        /// true only when the procedure's scalar equals exactly 1.
        /// </summary>
        public bool VALIDAR_EDAD_INSCRIPCION(NinoExtendedInscripcionDto dto) 
        {
            try
            {
                bool result = false;

                SqlCommand sqlCommand = GetNewCommand(SP_VALIDA_EDAD_NINO_INSCRIPCION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));
                // int.Parse turns the room key into an integer, so a value such as 03 becomes 3; a
                // null or non-numeric room throws before the command runs, and that exception is
                // not caught by the SqlException handler below.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveNumeroSala", SqlDbType.Int, int.Parse(dto.sCveNumeroSala)));

                int count = 0;
                // No rows gives a null scalar, which Convert.ToInt32 turns into 0, so an empty
                // result counts as failed validation.
                count = Convert.ToInt32(sqlCommand.ExecuteScalar());
                // Any value other than 1, including 0 or a count of 2, is treated as not valid.
                if (count == 1)
                {
                    result = true;
                }
                else 
                {
                    result = false;
                }

                return result;
            }
            catch (SqlException sqlEx)
            {
                // This method keeps no call text, so the log entry carries only the method name
                // and the SQL error message.
                CommonLogger.EscribeLog("NinoDao - VALIDAR_EDAD_INSCRIPCION Error: " + sqlEx.Message);
                throw sqlEx;
            }
        } 
        #endregion

        #region SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR
        /// <summary>
        /// Lista de las personas que capturaron las huellas en cada niño 
        /// </summary>
        /// <param name="mesIngreso">Mes de ingreso de los niños</param>
        /// <returns>Lista de las personas que capturaron las huellas a los niños en el mes indicado</returns>
        public List<NinoExtendedDto> SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR(string mesIngreso)
        {
            string sqlExec = string.Empty;
            try
            {
                // Unlike the other readers, this method maps columns by name, so the procedure's
                // column order can change as long as these names stay the same.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, mesIngreso));

                // Only the procedure name is stored for the log, so a failure does not record
                // which month was requested.
                sqlExec = SP_SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR;

                List<NinoExtendedDto> personas = new List<NinoExtendedDto>();
                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    #region New Dto
                    // Convert.ToString turns DBNull text columns into empty strings, and the as
                    // DateTime? cast gives null for a NULL enrolment date; Convert.ToDateTime on a
                    // NULL enrolment-capture date throws an InvalidCastException, which is not
                    // caught here.
                    NinoExtendedDto persona = new NinoExtendedDto()
                    #endregion
                    #region Setting Properties
                    {
                        sNombre = Convert.ToString(dr["cNombreMenor"]),
                        sApellidoPaterno = Convert.ToString(dr["cApellidoPaternoMenor"]),
                        sApellidoMaterno = Convert.ToString(dr["cApellidoMaternoMenor"]),
                        sDescEstatus = Convert.ToString(dr["cEstatus"]),
                        dFechaInscripcion = dr["dFechaInscripcion"] as DateTime?,
                        sDescSala = Convert.ToString(dr["cSalaActual"]),
                        sNombrePersona = Convert.ToString(dr["cNombrePersona"]),
                        sApellidoPaternoPersona = Convert.ToString(dr["cApellidoPaternoPersona"]),
                        sApellidoMaternoPersona = Convert.ToString(dr["cApellidoMaternoPersona"]),
                        sTipoPersona = Convert.ToString(dr["cTipoPersona"]),
                        dFechaEnrolamiento = Convert.ToDateTime(dr["dFechaEnrolamiento"]),
                        sDescMano = Convert.ToString(dr["cMano"]),
                        sDescDedo = Convert.ToString(dr["cDedo"])
                    };
                    #endregion

                    personas.Add(persona);
                }
                dr.Close();

                return personas;

            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR : " + sqlExec + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion 

        #region SEARCH_NINO_SYNC
		/// <summary>
		/// Lists children returned by the sync procedure, with the full set of record fields plus
		/// the bEnviar flag; it takes no filter input.
		/// </summary>
		public List<NinoDto> SEARCH_NINO_SYNC()
		{
			string sqlExec = string.Empty;
			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINOS_SYNC);

				sqlCommand.CommandType = CommandType.StoredProcedure;

				sqlExec = SP_SEARCH_NINOS_SYNC;

				// The row counter is incremented per row but the method returns only the list, so
				// the count affects nothing.
				int rows = 0;

				SqlDataReader dr = sqlCommand.ExecuteReader();

				List <NinoDto> ninos = new List <NinoDto>();

				while (dr.Read())
				{
					NinoDto nino;

					int i = 0;

					nino = new NinoDto();

					// The column order here matches GET_NINO_BY_CURP through the modification
					// number, then ends with the send flag in place of the photo.
					nino.sApellidoPaterno = DBNullToNotNull.GetString(dr, i++);

					nino.sCURPNino = DBNullToNotNull.GetString(dr, i++);

					nino.sApellidoMaterno = DBNullToNotNull.GetString(dr, i++);

					nino.sNombre = DBNullToNotNull.GetString(dr, i++);

					nino.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, i++);

					nino.dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, i++);

					nino.sNSS = DBNullToNotNull.GetString(dr, i++);

					nino.sGenero = DBNullToNotNull.GetString(dr, i++);

					nino.siCveEstatus = DBNullToNotNull.GetInt16(dr, i++);

					nino.iNumeroModificacion = DBNullToNotNull.GetInt(dr, i++);

					// The send flag is the last column; it is read through
					// DBNullToNotNull.GetBool, so a NULL becomes that helper's default.
					nino.bEnviar = DBNullToNotNull.GetBool(dr, i++);

					ninos.Add(nino);

					rows++;
				}
				dr.Close();

				return ninos;
			}
			catch (SqlException sqlEx)
			{
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_SYNC : " + sqlExec + " | Error: " + sqlEx.Message);

                // The SqlException is logged and then replaced by a plain Exception carrying the
                // same text, so callers catching SqlException will not catch this failure and the
                // SQL error number is not kept.
                throw new Exception("NinoDao - SEARCH_NINO_SYNC : " + sqlExec + " | Error: " + sqlEx.Message);
			}
		}
		#endregion

		#region UPDATE_NINO_SYNC
		/// <summary>
		/// Calls the sync-update procedure for dto.sCURPNino and returns true when the call
		/// finishes without an SqlException.
		/// </summary>
		public bool UPDATE_NINO_SYNC(NinoDto dto)
		{
			string sqlExec = string.Empty;

			try
			{
				SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_NINO_SYNC);

				sqlCommand.CommandType = CommandType.StoredProcedure;

				// This procedure's argument is named @pCURPNino with no underscore after p, unlike
				// every other procedure in this class, and the name must match it exactly.
				sqlCommand.Parameters.Add(NewInputParameter("@pCURPNino", SqlDbType.VarChar, dto.sCURPNino));

				sqlExec = SP_UPDATE_NINO_SYNC + " @pCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

				bool blnRet = false;

				// The affected-row count is not checked, so a CURP that matches no row still
				// produces true.
				int rows = sqlCommand.ExecuteNonQuery();

				blnRet = true;

				return blnRet;
			}
			catch (SqlException sqlEx)
			{
				CommonLogger.EscribeLog("NinoDao - UPDATE_NINO_SYNC : " + sqlExec + " | Error: " + sqlEx.Message);

				// As in SEARCH_NINO_SYNC, the original SqlException is logged and turned into a
				// plain Exception, so callers must catch Exception to handle a sync failure.
				throw new Exception("NinoDao - UPDATE_NINO_SYNC : " + sqlExec + " | Error: " + sqlEx.Message);
			}
		} 
        #endregion

        #endregion
    }
}
