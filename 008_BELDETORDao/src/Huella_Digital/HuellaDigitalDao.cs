/*
 * Reads and writes fingerprint records, plus the insured-person and turn/room data tied to a CURP,
 * by calling SQL Server stored procedures, one procedure per public method. Each method gets a
 * command for a procedure-name constant from the base-class helpers and binds DTO fields as input
 * parameters. It then either runs the command as a non-query or maps reader rows into DTOs by
 * column position. All commands use the connection and transaction handed to the constructor. On a
 * SqlException each method writes a log line, with the call text where one was built, and
 * rethrows.
 */
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Huella_Digital
{
    /// <summary>
    /// Holds no state of its own beyond what AbstractDao keeps. The caller supplies the connection
    /// and transaction, and nothing here opens, commits or disposes them.
    /// </summary>
    public class HuellaDigitalDao : AbstractDao
    {

        // Constantes
        //====================================================================================
        private const string SP_INSERT_HUELLA_DIGITAL = "usp_CreateTbl_DigitalHuella";
        /// <summary>
        /// Shared by SEARCH_HUELLA_DIGITAL and SEARCH_READER_HUELLA_DIGITAL, so both see the same
        /// column layout.
        /// </summary>
        private const string SP_SEARCH_HUELLA_DIGITAL = "usp_ReadTbl_DigitalHuella";
        private const string SP_SEARCH_ASEGURADOS_PERSONASAUT = "usp_ReadMenoresAsegHuella";
        private const string SP_GET_TURNO_SALA_HUELLA = "usp_ReadCargaSalaTurnoMenor";

        /// <summary>
        /// Unlike the plain search procedure, this one takes a CURP parameter and returns two extra
        /// description columns.
        /// </summary>
        private const string SP_SEARCH_HUELLA_DIGITAL_POR_CURP = "usp_ReadTbl_DigitalHuellaCURP";
        private const string SP_UPDATE_HUELLA_DIGITAL = "usp_UpdateTbl_DigitalHuella";
        private const string SP_DELETE_HUELLA_DIGITAL = "usp_DeleteTbl_DigitalHuella";
        private const string SP_UPDATE_HUELLA_DIGITAL_CURP = "usp_UpdateTbl_DigitalHuellaCurp";
        private const string SP_DELETE_HUELLA_DIGITAL_ALL = "usp_DeleteHuellaDigitalAll";
        //====================================================================================

        public HuellaDigitalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Sends every field of the DTO, including person type and status, which the update method
        /// does not send. Returns true whenever ExecuteNonQuery completes, even if the procedure
        /// affected no rows. A failure shows up only as a rethrown SqlException, never as false.
        /// </summary>
        public bool INSERT_HUELLA_DIGITAL(HDDigitalHuellaDto dto)
        {

            // Never assigned here, so an error log line for this method carries an empty call
            // text.
            string crrDaoMethod = "";

            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_HUELLA_DIGITAL);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iHuella", dto.bHuella));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", dto.dFecRegistro));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", dto.iCveTipoPersona));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bEstatus", dto.bStatus));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMano", dto.iMano));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iDedo", dto.iDedo));

                bool respuesta = false;
                // The row count returned by ExecuteNonQuery is discarded, so zero affected rows
                // cannot be told apart from success.
                sqlCommand.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - INSERT_HUELLA_DIGITAL : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Returns an empty list, not null, when the procedure yields no rows.
        /// </summary>
        public List<HDDigitalHuellaDto> SEARCH_HUELLA_DIGITAL()
        {

            string crrDaoMethod = "";

            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_HUELLA_DIGITAL);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The reader holds the connection busy until it is closed, so no other command on
                // the shared connection should run before the loop ends.
                SqlDataReader dr = sqlCommand.ExecuteReader();

                List<HDDigitalHuellaDto> listHuellaDigital = new List<HDDigitalHuellaDto>();


                while (dr.Read())
                {
                    // Columns are read by ordinal. The assignment order below must match the
                    // procedure's SELECT order; reordering a line silently maps a column into the
                    // wrong field. For example, column 0 goes to sCURP and column 6 goes to iDedo.
                    int count = 0;

                    HDDigitalHuellaDto dto = new HDDigitalHuellaDto();
                    dto.sCURP = DBNullToNotNull.GetString(dr, count++);
                    dto.bHuella = DBNullToNotNull.GetByte(dr, count++);
                    dto.dFecRegistro = DBNullToNotNull.GetDateTime(dr, count++);
                    dto.iCveTipoPersona = DBNullToNotNull.GetSmallInt(dr, count++);
                    dto.bStatus = DBNullToNotNull.GetBool(dr, count++);
                    dto.iMano = DBNullToNotNull.GetInt(dr, count++);
                    dto.iDedo = DBNullToNotNull.GetInt(dr, count++);

                    listHuellaDigital.Add(dto);
                }

                // Closing here frees the shared connection for the next command. This call is
                // reached only when the loop finishes without an exception.
                dr.Close();

                return listHuellaDigital;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_HUELLA_DIGITAL : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Hands back the open reader instead of a list, so the caller owns it and must close it
        /// before the shared connection can serve another command. Rows come in the same column
        /// order that SEARCH_HUELLA_DIGITAL maps.
        /// </summary>
        public SqlDataReader SEARCH_READER_HUELLA_DIGITAL()
        {

            string crrDaoMethod = "";

            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_HUELLA_DIGITAL);
                
                sqlCommand.CommandType = CommandType.StoredProcedure;

                SqlDataReader dr = sqlCommand.ExecuteReader();

                return dr;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_HUELLA_DIGITAL : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }


        /// <summary>
        /// Looks up the people returned for one CURP and maps twelve columns per row by position.
        /// The result is an empty list when nothing matches.
        /// </summary>
        public List<AseguradoPersonaAutDto> SEARCH_ASEGURADOS_PERSONASAUT(AseguradoPersonaAutDto dto)
        {

            string crrDaoMethod = "";

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASEGURADOS_PERSONASAUT);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURP", dto.sCURP));

                // Built before execution so that a failure inside ExecuteReader is logged with the
                // exact call. Only null is shown as "null" here, so an empty CURP is logged as an
                // empty value.
                crrDaoMethod = $"usp_ReadMenoresAsegHuella @p_cCURP = {(dto.sCURP == null ? "null" :dto.sCURP)}";
                
                SqlDataReader dr = sqlCommand.ExecuteReader();

                List<AseguradoPersonaAutDto> listaAseguradosPersonasAut = new List<AseguradoPersonaAutDto>();


                while (dr.Read())
                {
                    // Position order is significant: surname, CURP, second surname, name, two
                    // dates, NSS, gender, then four small-int columns.
                    int count = 0;

                    AseguradoPersonaAutDto dtoRetorno = new AseguradoPersonaAutDto();

                    dtoRetorno.sApellidoPaterno = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.sCURP = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.sApellidoMaterno = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.sNombre = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, count++);
                    dtoRetorno.dFechaInscripcion = DBNullToNotNull.GetDateTime(dr, count++);
                    dtoRetorno.sNSS = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.sGenero = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.iCveEstatus = DBNullToNotNull.GetSmallInt(dr, count++);
                    dtoRetorno.iNumeroModificacion = DBNullToNotNull.GetSmallInt(dr, count++);
                    dtoRetorno.iCveTipoPersona = DBNullToNotNull.GetSmallInt(dr, count++);
                    dtoRetorno.sCvePersonaAut = DBNullToNotNull.GetSmallInt(dr, count++);
                    

                    listaAseguradosPersonasAut.Add(dtoRetorno);
                }

                dr.Close();

                return listaAseguradosPersonasAut;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_ASEGURADOS_PERSONASAUT : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }
        /// <summary>
        /// Returns a DTO only when the procedure yields exactly one row, and null for zero or
        /// several rows. The input DTO is used only for its sCURPNino value.
        /// </summary>
        public HDTurnoSalaDto GET_TURNO_SALA_HUELLA(HDTurnoSalaDto dto)
        {

            string crrDaoMethod = "";

            try
            {
                HDTurnoSalaDto retorno = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_TURNO_SALA_HUELLA);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The parameter type is given explicitly as VarChar, unlike the calls that infer
                // it from the value.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURP",SqlDbType.VarChar, dto.sCURPNino));

                // IsNullOrEmpty makes both a null and an empty CURP appear as "null" in the log
                // text.
                crrDaoMethod = $"usp_ReadCargaSalaTurnoMenor @p_cCURP = {(String.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino)}"; 

                // Counts rows read, so the single-row rule can be checked after the loop.
                int contador = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                // One instance is reused for every row. With two rows it ends up holding the
                // second row's values, but contador is 2, so null is returned and those values are
                // dropped.
                var turnoSala = new HDTurnoSalaDto();
                while (dr.Read())
                {
                    int count = 0;
                    turnoSala.sCURPNino = DBNullToNotNull.GetString(dr, count++);
                    turnoSala.sCveTurno = DBNullToNotNull.GetString(dr, count++);
                    turnoSala.sCveNumeroSala = DBNullToNotNull.GetString(dr, count++);
                    turnoSala.sDescTurno = DBNullToNotNull.GetString(dr, count++);
                    turnoSala.sDescSala = DBNullToNotNull.GetString(dr, count++);
                    contador++;
                }

                dr.Close();
                
                // Exactly one row is the only case that yields a result. Zero rows give null as
                // well, so a caller cannot tell "none" from "ambiguous".
                if(contador == 1) retorno =  turnoSala;
                else
                {
                    retorno = null;
                }
                return retorno;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - GET_TURNO_SALA_HUELLA : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }



        /// <summary>
        /// Same mapping as SEARCH_HUELLA_DIGITAL for the first seven columns. Columns 7 and 8 add
        /// the hand and finger descriptions.
        /// </summary>
        public List<HDDigitalHuellaExtendedDto> SEARCH_HUELLA_DIGITAL_POR_CURP(HDDigitalHuellaExtendedDto dto)
        {

            string crrDaoMethod = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_HUELLA_DIGITAL_POR_CURP);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));

                crrDaoMethod = $"usp_ReadTbl_DigitalHuellaCURP @p_cCURP = {(String.IsNullOrEmpty(dto.sCURP) ? "null" : dto.sCURP)}";

                SqlDataReader dr = sqlCommand.ExecuteReader();

                List<HDDigitalHuellaExtendedDto> listHuellaDigital = new List<HDDigitalHuellaExtendedDto>();


                while (dr.Read())
                {
                    int count = 0;

                    HDDigitalHuellaExtendedDto dtoRetorno = new HDDigitalHuellaExtendedDto();
                    dtoRetorno.sCURP = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.bHuella = DBNullToNotNull.GetByte(dr, count++);
                    dtoRetorno.dFecRegistro = DBNullToNotNull.GetDateTime(dr, count++);
                    dtoRetorno.iCveTipoPersona = DBNullToNotNull.GetSmallInt(dr, count++);
                    dtoRetorno.bStatus = DBNullToNotNull.GetBool(dr, count++);
                    dtoRetorno.iMano = DBNullToNotNull.GetInt(dr, count++);
                    dtoRetorno.iDedo = DBNullToNotNull.GetInt(dr, count++);
                    dtoRetorno.sDescMano = DBNullToNotNull.GetString(dr, count++);
                    dtoRetorno.sDescDedo = DBNullToNotNull.GetString(dr, count++);

                    listHuellaDigital.Add(dtoRetorno);
                }

                dr.Close();

                return listHuellaDigital;

            }
            catch (SqlException sqle)
            {
                // Errors are logged under the SEARCH_HUELLA_DIGITAL label, so log lines from the
                // two search methods share that text and differ only in the call text.
                CommonLogger.EscribeLog("HuellaDigitalDao - SEARCH_HUELLA_DIGITAL : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Sends only CURP, fingerprint, registration date, hand and finger. Person type and status
        /// are not passed, so this call cannot change them. Returns true whenever execution
        /// completes.
        /// </summary>
        public bool UPDATE_HUELLA_DIGITAL(HDDigitalHuellaDto dto)
        {

            string crrDaoMethod = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_HUELLA_DIGITAL);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iHuella", dto.bHuella));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", dto.dFecRegistro));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMano", dto.iMano));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iDedo", dto.iDedo));

                bool respuesta = false;
                sqlCommand.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - UPDATE_HUELLA_DIGITAL : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Sends only CURP, hand and finger. Returns true even if no row matched, since the
        /// affected-row count is ignored.
        /// </summary>
        public bool DELETE_HUELLA_DIGITAL(HDDigitalHuellaDto dto)
        {

            string crrDaoMethod = "";

            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_HUELLA_DIGITAL);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMano", dto.iMano));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iDedo", dto.iDedo));

                bool respuesta = false;
                sqlCommand.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - DELETE_HUELLA_DIGITAL : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        public bool UPDATE_HUELLA_DIGITAL_CURP(HDDigitalHuellaExtendedDto dto)
        {

            string crrDaoMethod = "";

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_HUELLA_DIGITAL_CURP);

                sqlCommand.CommandType = CommandType.StoredProcedure;


                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", dto.sCURP));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpAnterior", dto.sCURPDigitalH));

                // Both values fall back to "null" in the log text when null or empty.
                crrDaoMethod = $"usp_UpdateTbl_DigitalHuellaCurp @p_cCurp = {(String.IsNullOrEmpty(dto.sCURP) ? "null" : dto.sCURP)}, @p_cCurpAnterior = {(String.IsNullOrEmpty(dto.sCURPDigitalH) ? "null" : dto.sCURPDigitalH)}";

                bool respuesta = false;
                sqlCommand.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - UPDATE_HUELLA_DIGITAL_CURP : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Takes no parameters, so whatever the procedure removes is not limited by any value from
        /// the caller. Returns true whenever execution completes.
        /// </summary>
        public bool DELETE_HUELLA_DIGITAL_ALL()
        {

            // Preset to the procedure name, because there are no parameters to log and the error
            // line still needs to name the call.
            string crrDaoMethod = SP_DELETE_HUELLA_DIGITAL_ALL;
            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_HUELLA_DIGITAL_ALL);

                sqlCommand.CommandType = CommandType.StoredProcedure;

                bool respuesta = false;
                sqlCommand.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("HuellaDigitalDao - DELETE_HUELLA_DIGITAL_ALL : " + crrDaoMethod + " | Error: " + sqle.Message);
                throw sqle;
            }
        }
    }
}
