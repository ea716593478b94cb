/*
 * Reads and writes per-child disability records through five stored procedures, using the
 * connection and transaction given to the constructor. SEARCH_DISCAPACIDADES_NINO_SYNC and
 * UPDATE_DISCAPACIDADES_NINO_SYNC work as a pair: the first streams rows into
 * DiscapacidadesNinoDto objects, and the second sends one record's key (disability, group, CURP
 * and consecutive) back to the update-sync procedure. INSERT_DISCAPACIDAD_NINO and
 * UPDATE_DISCAPACIDAD_NINO write from the same DTO using three keys, and
 * SEARCH_REPORTE_DISCAPACIDAD_NINO builds report rows of previous and current counts per
 * disability. The reader-based methods map columns strictly by position, so each procedure's
 * column order has to match the assignment order here.
 */
using System;
using System.Collections.Generic;
using System.Text;

using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class DiscapacidadNinoDao : AbstractDao
    {
        private const string SP_INSERT_DISCAPACIDAD_NINO                        = "usp_CreateDiscapacidadesNinoInserta";
        private const string SP_UPDATE_DISCAPACIDAD_NINO                        = "usp_UpdateDiscapacidadNinoActualiza";
        private const string SP_SEARCH_REPORTE_DISCAPACIDAD_NINO                = "usp_ReadNinoDiscapacidad";

        /// <summary>
        /// Procedures used by the sync read and the sync update below.
        /// </summary>
        private const string SP_SEARCH_DISCAPACIDADES_NINO_SYNC                 = "usp_ReadSyncDiscapacidadesNino";
        private const string SP_UPDATE_DISCAPACIDADES_NINO_SYNC                 = "usp_UpdateSyncDiscapacidadesNino";

        public DiscapacidadNinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            :
            base(sqlConnection, sqlTransaction)
        {
        }
        /// <summary>
        /// Returns an empty list when the procedure yields no rows; it never returns null.
        /// </summary>
        public List<DiscapacidadesNinoDto> SEARCH_DISCAPACIDADES_NINO_SYNC()
        {
            string          sQuery      = "";

            // The command is created outside the try block, so a failure here is not written to
            // the log by this method.
            SqlCommand      Command     = GetNewCommand(SP_SEARCH_DISCAPACIDADES_NINO_SYNC); 
            Command.CommandType         = CommandType.StoredProcedure;
            sQuery                      = SP_SEARCH_DISCAPACIDADES_NINO_SYNC;

            int             iRows       = 0;

            SqlDataReader   oReader     = null;

            try
            {
                // Unlike DataAdapter.Fill, ExecuteReader does not open the connection itself, so
                // the connection must already be open when this runs.
                oReader = Command.ExecuteReader();

                List<DiscapacidadesNinoDto> lDiscapacidad = new List<DiscapacidadesNinoDto>();

                while (oReader.Read())
                {
                    // The column index is reset for every row, so columns 0 to 5 map in order to
                    // the six fields below.
                    int iAux                        = 0;

                    DiscapacidadesNinoDto Dto       = new DiscapacidadesNinoDto();

                    Dto.sCveDiscapacidad            = DBNullToNotNull.GetString(oReader, iAux++);
                    Dto.sCveGrupoDiscapacidad       = DBNullToNotNull.GetString(oReader, iAux++);
                    Dto.sCURPNino                   = DBNullToNotNull.GetString(oReader, iAux++);
                    // Column 3 is read with GetInt16, while the sync update binds the same
                    // iConsecutivo as SqlDbType.Int.
                    Dto.iConsecutivo                = DBNullToNotNull.GetInt16(oReader, iAux++);
                    Dto.dFechaInicioDiscapacidad    = DBNullToNotNull.GetDateTime(oReader, iAux++);
                    Dto.dFechaFinDiscapacidad       = DBNullToNotNull.GetDateTime(oReader, iAux++);

                    lDiscapacidad.Add(Dto);

                    iRows++;
                }

                return lDiscapacidad;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - SEARCH_DISCAPACIDADES_NINO_SYNC : " + sQuery + " | Error: " + e.Message);
                throw e;
            }
            finally
            {
                // The finally block closes the reader on both success and error; a connection
                // allows only one open reader unless multiple active result sets are enabled, so
                // an open reader would block the next command.
                if (oReader != null && !oReader.IsClosed)
                {
                    oReader.Close();
                }
            }
        }
        /// <summary>
        /// Returns true once the procedure runs without error; every failure ends in an exception,
        /// so false is never returned.
        /// </summary>
        public Boolean UPDATE_DISCAPACIDADES_NINO_SYNC(DiscapacidadesNinoDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand Command          = GetNewCommand(SP_UPDATE_DISCAPACIDADES_NINO_SYNC);
                Command.CommandType         = CommandType.StoredProcedure;

                // These three keys are bound as SqlDbType.Char, whereas the insert and update
                // methods bind the same fields as VarChar.
                Command.Parameters.Add(NewInputParameter("@p_CveDiscapacidad", SqlDbType.Char, dto.sCveDiscapacidad));
                Command.Parameters.Add(NewInputParameter("@p_CveGrupoDiscapacidad", SqlDbType.Char, dto.sCveGrupoDiscapacidad));
                Command.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.Char, dto.sCURPNino));
                // The fourth key is used only in this method, not in the insert or update methods.
                Command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));

                // The logged text uses no null substitution, so a null string field appears empty,
                // and the parameters are joined with spaces and no commas.
                sQuery                      = "usp_UpdateSyncDiscapacidadesNino " +
                                              " @p_CveDiscapacidad = " + dto.sCveDiscapacidad +
                                              " @p_CveGrupoDiscapacidad = " + dto.sCveGrupoDiscapacidad +
                                              " @p_CURPNino = " + dto.sCURPNino +
                                              " @p_iConsecutivo = " + dto.iConsecutivo.ToString();

                Boolean blResultadoOK         = false;
                // The affected row count is ignored, so a key that matches no row still yields
                // true.
                Command.ExecuteNonQuery();

                blResultadoOK                 = true;

                return blResultadoOK;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - UPDATE_DISCAPACIDADES_NINO_SYNC : " + sQuery + " | Error: " + e.Message);
                // Unlike the other methods, this one throws a new plain Exception that carries
                // only the message text. Callers that catch SqlException will not catch it, and
                // the original exception is not attached as an inner exception.
                throw new Exception("DiscapacidadNinoDao - UPDATE_DISCAPACIDADES_NINO_SYNC : " + sQuery + " | Error: " + e.Message);
            }
        }
        /// <summary>
        /// Sends the disability, group and CURP to the insert procedure; the consecutive value is
        /// not passed.
        /// </summary>
        public Boolean INSERT_DISCAPACIDAD_NINO(DiscapacidadesNinoDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand                  Command = GetNewCommand(SP_INSERT_DISCAPACIDAD_NINO);
                Command.CommandType         = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_CveDiscapacidad", SqlDbType.VarChar, dto.sCveDiscapacidad));
                Command.Parameters.Add(NewInputParameter("@p_CveGrupoDiscapacidad", SqlDbType.VarChar, dto.sCveGrupoDiscapacidad));
                Command.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // The logged text substitutes the literal word null for each null field and
                // separates the parameters with commas.
                sQuery                      = SP_INSERT_DISCAPACIDAD_NINO + " @p_CveDiscapacidad = " + ((dto.sCveDiscapacidad == null) ? "null" : dto.sCveDiscapacidad) + 
                                              ", @p_CveGrupoDiscapacidad = " + ((dto.sCveGrupoDiscapacidad == null) ? "null" : dto.sCveGrupoDiscapacidad) +
                                              ", @p_CURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                Boolean blResultadoOK       = false;
                // Success depends only on the absence of an exception; the returned row count is
                // not checked.
                Command.ExecuteNonQuery();

                blResultadoOK               = true;

                return blResultadoOK;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - INSERT_DISCAPACIDAD_NINO : " + sQuery + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// Takes the same three parameters as the insert; which rows change is decided entirely by
        /// the procedure.
        /// </summary>
        public Boolean UPDATE_DISCAPACIDAD_NINO(DiscapacidadesNinoDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand                  Command = GetNewCommand(SP_UPDATE_DISCAPACIDAD_NINO);
                Command.CommandType         = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_CveDiscapacidad", SqlDbType.VarChar, dto.sCveDiscapacidad));
                Command.Parameters.Add(NewInputParameter("@p_CveGrupoDiscapacidad", SqlDbType.VarChar, dto.sCveGrupoDiscapacidad));
                Command.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sQuery                      = SP_UPDATE_DISCAPACIDAD_NINO + " @p_CveDiscapacidad = " + ((dto.sCveDiscapacidad == null) ? "null" : dto.sCveDiscapacidad) +
                                              ", @p_CveGrupoDiscapacidad = " + ((dto.sCveGrupoDiscapacidad == null) ? "null" : dto.sCveGrupoDiscapacidad) +
                                              ", @p_CURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                Boolean blResultadoOK       = false;
                Command.ExecuteNonQuery();

                blResultadoOK               = true;

                return blResultadoOK;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - UPDATE_DISCAPACIDAD_NINO : " + sQuery + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// Builds one report row per record the procedure returns, filtered by delegation, unit
        /// number and month, all sent as VarChar strings.
        /// </summary>
        public List<ReporteNinoDiscapacidadDto> SEARCH_REPORTE_DISCAPACIDAD_NINO(DiscapacidadNinoExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand Command = GetNewCommand(SP_SEARCH_REPORTE_DISCAPACIDAD_NINO);
                Command.CommandType = System.Data.CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                Command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                Command.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));

                sQuery = SP_SEARCH_REPORTE_DISCAPACIDAD_NINO + " @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion) +
                                                                         " ,@p_cCveNumeroUnidad = " + ((dto.sCveNumeroUnidad == null) ? "null" : dto.sCveNumeroUnidad) +
                                                                         ", @p_cMesConsulta = " + ((dto.sMesConsulta == null) ? "null" : dto.sMesConsulta);

                // The connection must already be open, as in the sync read.
                SqlDataReader reader = Command.ExecuteReader();

                List<ReporteNinoDiscapacidadDto> lista = new List<ReporteNinoDiscapacidadDto>();

                while (reader.Read())
                {
                    // Each row holds 48 columns read by position: four text columns (group key,
                    // group name, disability key, disability name) at 0 to 3, then 44 integer
                    // counts.
                    int AuxPos = 0;
                    var Dto = new ReporteNinoDiscapacidadDto();

                    Dto.sCveGrupoDiscapacidad   = DBNullToNotNull.GetString(reader, AuxPos++);
                    Dto.sGrupoDiscapacidad      = DBNullToNotNull.GetString(reader, AuxPos++);
                    Dto.sCveDiscapacidad        = DBNullToNotNull.GetString(reader, AuxPos++);
                    Dto.sDiscapacidad           = DBNullToNotNull.GetString(reader, AuxPos++);
                    // Positions 4 to 25 hold the previous-period counts. Each of the eleven level
                    // codes (LA, LB, LC, MA, MB1, MB2, MC1, MC2, PA, PB, PC) has a Ninas value
                    // followed by a Ninos value.
                    Dto.iAnteriorNinasLA        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosLA        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasLB        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosLB        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasLC        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosLC        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasMA        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosMA        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasMB1       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosMB1       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasMB2       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosMB2       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasMC1       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosMC1       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasMC2       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosMC2       = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasPA        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosPA        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasPB        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosPB        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinasPC        = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iAnteriorNinosPC        = DBNullToNotNull.GetInt(reader, AuxPos++);

                    // Positions 26 to 47 repeat the same eleven levels in the same Ninas/Ninos
                    // order for the current period. Adding, removing or reordering a column in the
                    // procedure shifts every later field.
                    Dto.iActualNinasLA          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosLA          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasLB          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosLB          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasLC          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosLC          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasMA          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosMA          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasMB1         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosMB1         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasMB2         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosMB2         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasMC1         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosMC1         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasMC2         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosMC2         = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasPA          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosPA          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasPB          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosPB          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinasPC          = DBNullToNotNull.GetInt(reader, AuxPos++);
                    Dto.iActualNinosPC          = DBNullToNotNull.GetInt(reader, AuxPos++);

                    lista.Add(Dto);
                }
                // The reader is closed before the list is returned, which frees the connection for
                // the next command.
                reader.Close();

                return lista;
            }
            catch (SqlException ex )
            {
                CommonLogger.EscribeLog("DiscapacidadNinoDao - SEARCH_REPORTE_DISCAPACIDAD_NINO : " + sQuery +" | Error: "+ ex.Message);
                throw ex;
            }// catch ( SqlException )
        }

    }
}
