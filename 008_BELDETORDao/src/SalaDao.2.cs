/*
 * Runs a set of stored procedures for room ("sala") records on a connection and transaction
 * supplied by the caller, through SalaDao. Each public method builds a command with GetNewCommand,
 * binds its parameters from a DTO or plain argument, and returns rows mapped by column position
 * into DTOs, a single Int64 scalar, or a boolean write flag. Many methods keep a text form of the
 * call in sComando and, on a SqlException, write it with the error message to CommonLogger before
 * rethrowing; the other methods let exceptions propagate without logging. Every reader is closed
 * before the method returns normally, so the shared connection is free for the next command.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Every method passes one of the procedure-name constants below to GetNewCommand and sets
    /// CommandType.StoredProcedure, so a procedure rename only needs its constant changed. Column
    /// reads are positional, so each mapping is tied to the exact column order its procedure
    /// returns.
    /// </summary>
    public class SalaDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names used by the methods below; several methods also copy the name
        /// into sComando so that a logged error identifies which call failed.
        /// </summary>
        private const string SP_SEARCH_SALA_MENOR = "usp_ReadSalasMenorCargaDatos";
        private const string SP_SEARCH_SALA = "usp_ReadSala";
        private const string SP_COUNT_MAX_EDAD = "usp_ReadSalaNumeroSalaMaxEdad";
        private const string SP_COUNT_MAX_SALA = "usp_ReadSalaMax";
        private const string SP_CAPACIDAD_POR_SALA = "usp_ReadsalasCapXSala";
        private const string SP_SEARCH_PROYECCION_SALA = "usp_ReadProyeccion";

        private const string SP_GET_EXISTE_SALA_EN_UNIDAD = "usp_ReadSalaExiste";

        private const string SP_SEARCH_PERS_TEORICO_REAL_SALA = "usp_IpeReadPersTeoricaRealSala";
        private const string SP_SEARCH_PERS_TEORICO_REAL_CAT = "usp_IpeReadPersTeoricaRealCat";

        private const string SP_INSERT_CAPACIDAD_SALA = "usp_CreateSala";
        private const string SP_UPDATE_CAPACIDAD_SALA = "usp_UpdateSala";
        private const string SP_SEARCH_SALA_PREESCOLAR = "usp_ReadSalaPreescolar";
        private const string SP_COUNT_MAX_SALA_CAP = "usp_ReadSalaRegCap";
        private const string SP_COUNT_EXISTE_PREESCOLAR = "usp_ReadSalasExistePreescolar";

        private const string SP_READ_SALA_DISPONIBILIDAD = "usp_CreateDisponibilidadSalas";
        private const string SP_GETDISPONIBILIDAD_POR_SALA = "usp_ReadDisponibilidadxSala";

        private const string SP_DISPONIBILIDAD_AUTORIZADA = "usp_DisponibilidadAutorizada";

        private const string SP_SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS = "usp_ReadAutorizaDisponibilidadLugares";
        private const string SP_UPDATE_SALA_DISPONIBILIDAD_LUGARES = "usp_UpdateSalasDisponibilidadLugar";
        private const string SP_UPDATE_SALA_DISP_AUTORIZADA = "usp_UpdateSalasDispAutorizada";
        #region Constructors

        /// <summary>
        /// Hands the caller's connection and transaction to AbstractDao. Nothing in this class
        /// opens, commits, rolls back or disposes them, so the caller owns their lifetime and
        /// decides whether the writes below are kept.
        /// </summary>
        public SalaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region Methods

        /// <summary>
        /// Takes no parameters and returns one DTO per row, with only the sala key and description
        /// filled. An empty result gives an empty list. There is no handler here, so a SqlException
        /// reaches the caller without a log entry.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_SALA_MENOR()
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_SEARCH_SALA_MENOR);
            cmd.CommandType = CommandType.StoredProcedure;
            // Without MARS, ADO.NET allows only one open reader per connection, so this reader
            // must be closed, as happens below, before another command runs on the same
            // connection.
            SqlDataReader reader = cmd.ExecuteReader();
            var list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                // The index restarts at 0 for each row, and each i++ moves to the next column. If
                // the procedure's column order changes, the fields are filled from the wrong
                // columns without any error.
                int i = 0;

                var Sala = new SalaExtendedDto();
                Sala.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                Sala.sDescripcion = DBNullToNotNull.GetString(reader, i++);

                list.Add(Sala);

            }
            reader.Close();

            return list;
        }

        /// <summary>
        /// Filters by unit and delegación and maps 14 columns per row in this fixed order: keys,
        /// capacity, authorised availability, six counts, last update, description and regime. It
        /// also adds schema and locality from Constants. Like SEARCH_SALA_MENOR, it has no handler.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_SALA(SalaExtendedDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_SEARCH_SALA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

            SqlDataReader reader = cmd.ExecuteReader();
            var list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                int i = 0;

                var Sala = new SalaExtendedDto();
                Sala.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                Sala.sCveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                Sala.sCveDelegacion = DBNullToNotNull.GetString(reader, i++);
                Sala.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                Sala.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                // A -1 returned by the reader helper is replaced by 0, here and for every count
                // through iDispSugerida, so callers see 0 in place of -1. For example, an
                // iInscritos read as -1 is stored as 0. iCapacidad gets no such mapping.
                if (Sala.iDispAutorizada == -1)
                {
                    Sala.iDispAutorizada = 0;
                }
                Sala.iInscritos = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iInscritos == -1)
                {
                    Sala.iInscritos = 0;
                }

                Sala.iCambiosMas = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iCambiosMas == -1)
                {
                    Sala.iCambiosMas = 0;
                }

                Sala.iCambiosMenos = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iCambiosMenos == -1)
                {
                    Sala.iCambiosMenos = 0;
                }

                Sala.iBecadosSEP = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iBecadosSEP == -1)
                {
                    Sala.iBecadosSEP = 0;
                }

                Sala.iSolTramite = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iSolTramite == -1)
                {
                    Sala.iSolTramite = 0;
                }

                Sala.iDispSugerida = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iDispSugerida == -1)
                {
                    Sala.iDispSugerida = 0;
                }
                Sala.dUltimaActualizacion = DBNullToNotNull.GetDateTime(reader, i++);
                Sala.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                Sala.CveRegimen = DBNullToNotNull.GetString(reader, i++);

                // These two values come from Constants, not from the result set, so every row in
                // the list carries the same schema and locality.
                Sala.sCveEsquema = Constants.gsCveEsquema;
                Sala.sCveLocalidad = Constants.gsCveLocalidad;

                list.Add(Sala);
            }

            reader.Close();
            return list;
        }

        /// <summary>
        /// Returns the first column of the first row as Int64. If the procedure returns no rows,
        /// ExecuteScalar yields null and Convert.ToInt64 turns it into 0. A DBNull value makes
        /// Convert.ToInt64 throw InvalidCastException, which the SqlException handler does not
        /// catch.
        /// </summary>
        public Int64 COUNT_MAX_EDAD()
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_COUNT_MAX_EDAD);
                cmd.CommandType = CommandType.StoredProcedure;


                // sComando is assigned only after the command is built. If a SqlException occurs
                // earlier, the log line shows an empty command text.
                sComando = SP_COUNT_MAX_EDAD;

                Int64 resultado = 0;
                resultado = Convert.ToInt64(cmd.ExecuteScalar());

                return resultado;
            }
            catch (SqlException ex)
            {
                // The error is logged and then rethrown, so the caller still has to handle it.
                // Logging does not stop the exception.
                CommonLogger.EscribeLog("SalaDao - COUNT_MAX_EDAD : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Follows the same scalar pattern as COUNT_MAX_EDAD with its own procedure: no rows give
        /// 0, and a SqlException is logged with the procedure name and rethrown.
        /// </summary>
        public Int64 COUNT_MAX_SALA()
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_COUNT_MAX_SALA);
                cmd.CommandType = CommandType.StoredProcedure;

                sComando = SP_COUNT_MAX_SALA;

                Int64 resultado = 0;
                resultado = Convert.ToInt64(cmd.ExecuteScalar());

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - COUNT_MAX_SALA : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Looks up the capacity of one sala in one unit and delegación. It returns a SalaDto with
        /// only iCapacidad set when exactly one row comes back. Zero rows and more than one row
        /// both give null, so callers must check for null before using the result.
        /// </summary>
        public SalaDto GET_CAPACIDAD_POR_SALA(SalaDto dto)
        {
            string sComando = "";
            try
            {
                SalaDto salaDto = null;
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_CAPACIDAD_POR_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_ccvenumerosala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(NewInputParameter("@p_ccvenumerounidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_ccveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

                // This text is used only for the log and is never executed; missing keys appear as
                // the word null. For example, sala A1, unit null and delegación 09 give
                // "usp_ReadsalasCapXSala @p_ccvenumerosala = A1, @p_ccvenumerounidad = null,
                // @p_ccveDelegacion = 09".
                sComando = "usp_ReadsalasCapXSala @p_ccvenumerosala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) +
                                                      ", @p_ccvenumerounidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                                                      ", @p_ccveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);
                int iIndice = 0;

                SqlDataReader reader = cmd.ExecuteReader();
                var salaDtoTemp = (SalaDto)null;
                // Each row replaces salaDtoTemp and increments iIndice. After the loop,
                // salaDtoTemp holds the last row and iIndice holds the row count. With two rows,
                // iIndice is 2 and the check below returns null.
                while (reader.Read())
                {
                    int i = 0;
                    salaDtoTemp = new SalaDto();
                    salaDtoTemp.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    iIndice++;
                }
                reader.Close();

                if (iIndice == 1)
                    salaDto = salaDtoTemp;
                else
                {
                    salaDto = null;
                }
                return salaDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - GET_CAPACIDAD_POR_SALA : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Filters by delegación, unit, turn and a date, and returns 10 columns per row: CURP,
        /// name, birth date, status, current sala and its description, next sala and its
        /// description, and turn with its description. An empty result gives an empty list.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_PROYECCION_SALA(SalaNinoDto dto)
        {

            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_SEARCH_PROYECCION_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                // The date parameter is filled from dto.dFechaRegistro and sent as a DateTime, so
                // the time part goes to the procedure unchanged.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaProyeccion", SqlDbType.DateTime, dto.dFechaRegistro));
                // Only this log text uses ToShortDateString, which follows the current culture, so
                // the same date can look different in logs from different machines.
                sComando = "usp_ReadProyeccion @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) + ", @p_dFechaProyeccion = " + dto.dFechaRegistro.ToShortDateString();

                SqlDataReader reader = cmd.ExecuteReader();
                var list = new List<SalaNinoExtendedDto>();
                while (reader.Read())
                {
                    int i = 0;
                    var item = new SalaNinoExtendedDto();

                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.sNombreMenor = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    item.iCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    item.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    item.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                    item.sCveNumeroSalaSig = DBNullToNotNull.GetString(reader, i++);
                    item.sDescSalaSig = DBNullToNotNull.GetString(reader, i++);
                    item.sCveTurno = DBNullToNotNull.GetString(reader, i++);
                    item.sDescripcionTurno = DBNullToNotNull.GetString(reader, i++);

                    list.Add(item);
                }

                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_PROYECCION_SALA : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Checks for the sala, unit and delegación triple and returns the procedure's scalar as
        /// Int64. No rows gives 0, and what a non-zero value means is decided by the procedure.
        /// </summary>
        public Int64 GET_EXISTE_SALA_EN_UNIDAD(SalaNinoDto dto)
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_GET_EXISTE_SALA_EN_UNIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

                sComando = "usp_ReadSalaExiste @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);

                Int64 resultado = 0;
                resultado = Convert.ToInt64(cmd.ExecuteScalar());

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - GET_EXISTE_SALA_EN_UNIDAD : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }
            
        /// <summary>
        /// Passes the flag as a Bit parameter and maps 12 columns per row, ending with a percentage
        /// string and iComodin. An empty result gives an empty list.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_PERS_TEORICO_REAL_SALA(bool sobreinsc)
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_SEARCH_PERS_TEORICO_REAL_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_sobreinsc", SqlDbType.Bit, sobreinsc));
                // Concatenating a bool writes True or False, so the log reads
                // "usp_IpeReadPersTeoricaRealSala @p_sobreinsc =True" with no space after the
                // equals sign.
                sComando = "usp_IpeReadPersTeoricaRealSala @p_sobreinsc =" + sobreinsc;

                SqlDataReader reader = cmd.ExecuteReader();
                var list = new List<SalaExtendedDto>();
                while (reader.Read())
                {
                    int i = 0;
                    var item = new SalaExtendedDto();

                    item.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    item.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                    item.sCveTurno = DBNullToNotNull.GetString(reader, i++);
                    item.sDescTurno = DBNullToNotNull.GetString(reader, i++);
                    item.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    item.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                    item.iNinosInscritos = DBNullToNotNull.GetInt(reader, i++);
                    item.iPlantillaTeorica = DBNullToNotNull.GetInt(reader, i++);
                    item.iPlantillaContratada = DBNullToNotNull.GetInt(reader, i++);
                    item.sDiferenciaPlantilla = DBNullToNotNull.GetString(reader, i++);
                    // The "p" format multiplies by 100 and adds a percent sign using the current
                    // culture, with two decimals by default. For example, 0.875 becomes 87.50
                    // followed by the culture's percent symbol. The value reaches callers only as
                    // text.
                    item.sIndicador = DBNullToNotNull.GetDecimal(reader, i++).ToString("p");
                    item.iComodin = DBNullToNotNull.GetInt(reader, i++);
                    
                    list.Add(item);
                }

                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_PERS_TEORICO_REAL_SALA : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Same shape as the per-sala version but grouped by category: category key and description
        /// come first, and there are no authorised availability or iComodin columns, so 10 columns
        /// are read in total.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_PERS_TEORICO_REAL_CAT()
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_SEARCH_PERS_TEORICO_REAL_CAT);
                cmd.CommandType = CommandType.StoredProcedure;
                sComando = SP_SEARCH_PERS_TEORICO_REAL_CAT;

                SqlDataReader reader = cmd.ExecuteReader();
                var list = new List<SalaExtendedDto>();
                while (reader.Read())
                {
                    int i = 0;
                    var item = new SalaExtendedDto();

                    item.siCveCategoria = DBNullToNotNull.GetInt16(reader, i++);
                    item.sDescCategoria = DBNullToNotNull.GetString(reader, i++);
                    item.sCveTurno = DBNullToNotNull.GetString(reader, i++);
                    item.sDescTurno = DBNullToNotNull.GetString(reader, i++);
                    item.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    item.iNinosInscritos = DBNullToNotNull.GetInt(reader, i++);
                    item.iPlantillaTeorica = DBNullToNotNull.GetInt(reader, i++);
                    item.iPlantillaContratada = DBNullToNotNull.GetInt(reader, i++);
                    item.sDiferenciaPlantilla = DBNullToNotNull.GetString(reader, i++);
                    // Uses the same culture-dependent percent formatting as the per-sala list. A
                    // value of 0.5 becomes 50.00 with a percent sign.
                    item.sIndicador = DBNullToNotNull.GetDecimal(reader, i++).ToString("p");

                    list.Add(item);
                }

                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_PERS_TEORICO_REAL_CAT : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Binds sala, unit, delegación and capacity, then runs the procedure. The returned flag
        /// becomes true as soon as ExecuteNonQuery returns, whatever row count it reports. A
        /// failure arrives as an unlogged exception, never as false.
        /// </summary>
        public bool INSERT_CAPACIDAD_SALA(SalaDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_INSERT_CAPACIDAD_SALA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            cmd.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));

            bool Insert = false;
            int result = cmd.ExecuteNonQuery();
            Insert = true;

            return Insert;
        }

        /// <summary>
        /// Takes the same four parameters as INSERT_CAPACIDAD_SALA but calls the update procedure.
        /// It returns true whenever ExecuteNonQuery completes, even if no row matched the keys.
        /// </summary>
        public bool UPDATE_CAPACIDAD_SALA(SalaDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_UPDATE_CAPACIDAD_SALA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            cmd.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));

            bool Insert = false;
            int result = cmd.ExecuteNonQuery();
            Insert = true;

            return Insert;
        }

        /// <summary>
        /// Uses the same unit and delegación filter as SEARCH_SALA but reads only five columns. It
        /// applies no -1 mapping and adds no Constants values, so these DTOs have fewer fields set.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_SALA_PREESCOLAR(SalaExtendedDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_SEARCH_SALA_PREESCOLAR);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

            SqlDataReader reader = cmd.ExecuteReader();
            var list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                int i = 0;

                var Sala = new SalaExtendedDto();
                Sala.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                Sala.sCveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                Sala.sCveDelegacion = DBNullToNotNull.GetString(reader, i++);
                Sala.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                Sala.sDescripcion = DBNullToNotNull.GetString(reader, i++);

                list.Add(Sala);
            }
            reader.Close();

            return list;
        }

        /// <summary>
        /// Scalar read with the same conversion rules as COUNT_MAX_EDAD: no rows give 0, and DBNull
        /// throws InvalidCastException outside the handler.
        /// </summary>
        public Int64 COUNT_MAX_SALA_CAP()
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_COUNT_MAX_SALA_CAP);
                cmd.CommandType = CommandType.StoredProcedure;

                sComando = SP_COUNT_MAX_SALA_CAP;

                Int64 resultado = 0;
                resultado = Convert.ToInt64(cmd.ExecuteScalar());

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - COUNT_MAX_SALA_CAP : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Scalar read with the same rules as the other COUNT methods. The meaning of the number
        /// depends entirely on the procedure.
        /// </summary>
        public Int64 COUNT_EXISTE_PREESCOLAR()
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_COUNT_EXISTE_PREESCOLAR);
                cmd.CommandType = CommandType.StoredProcedure;

                sComando = SP_COUNT_EXISTE_PREESCOLAR;

                Int64 resultado = 0;
                resultado = Convert.ToInt64(cmd.ExecuteScalar());

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - COUNT_EXISTE_PREESCOLAR : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public List<SalaExtendedDispDto> SEARCH_SALASDISPONIBILIDAD(string mesInfo)
        {
            var list = new List<SalaExtendedDispDto>();
            string sComando ="";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_READ_SALA_DISPONIBILIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cAnioMesActual", SqlDbType.VarChar, mesInfo));

                // The list is created before the try block, but it is returned only on success. On
                // a SqlException the caller gets the rethrown exception, not a partial list.
                SqlDataReader reader = cmd.ExecuteReader();

                while (reader.Read())
                {
                    int i = 0;

                    var Sala = new SalaExtendedDispDto();
                    Sala.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    Sala.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    Sala.iOcupados = DBNullToNotNull.GetInt(reader, i++);
                    Sala.iDisponibles = DBNullToNotNull.GetInt(reader, i++);
                    Sala.sMesInfo = DBNullToNotNull.GetString(reader, i++);
                    list.Add(Sala);
                }
                reader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_SALASDISPONIBILIDAD : " + sComando + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// Unlike GET_CAPACIDAD_POR_SALA, this method never returns null. With no rows, the DTO
        /// keeps whatever its constructor sets. With several rows, each row overwrites the same
        /// item, so the last row wins.
        /// </summary>
        public SalaExtendedDispDto DISPONIBILIDAD_POR_SALA(string cCveNumeroSala)
        {
            string sComando = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_GETDISPONIBILIDAD_POR_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, cCveNumeroSala));

                sComando = SP_GETDISPONIBILIDAD_POR_SALA;

                SqlDataReader reader = cmd.ExecuteReader();
                var item = new SalaExtendedDispDto();
                while (reader.Read())
                {
                    int i = 0;
                    item.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    item.iDisponibles = DBNullToNotNull.GetInt(reader, i++);
                }

                reader.Close();
                return item;
            }
            catch (SqlException e)
            {
                // The log label uses the constant's name rather than the method name, so a log
                // search for DISPONIBILIDAD_POR_SALA matches the label only as part of that longer
                // name.
                CommonLogger.EscribeLog("SalaDao - SP_GETDISPONIBILIDAD_POR_SALA : " + sComando + " | Error: " + e.Message);
                throw e;
            }
        }


        /// <summary>
        /// Takes no parameters and maps 12 columns per row: sala, description, capacity, eight
        /// counts and authorised availability last. Most counts get the -1 to 0 mapping, and no
        /// handler is present.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS()
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS);
            cmd.CommandType = CommandType.StoredProcedure;

            SqlDataReader reader = cmd.ExecuteReader();
            var list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                int i = 0;

                var Sala = new SalaExtendedDto();
                Sala.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                string sDescripcion = DBNullToNotNull.GetString(reader, i++);
                // The description is trimmed of leading and trailing whitespace before it is
                // stored; the sala key above is kept exactly as read.
                Sala.sDescripcion = sDescripcion.Trim();
                Sala.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                Sala.iInscritos = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iInscritos == -1)
                {
                    Sala.iInscritos = 0;
                }

                Sala.iCambiosMas = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iCambiosMas == -1)
                {
                    Sala.iCambiosMas = 0;
                }

                Sala.iCambiosMenos = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iCambiosMenos == -1)
                {
                    Sala.iCambiosMenos = 0;
                }

                // Unlike the counts around them, the two integration columns get no -1 to 0
                // mapping, so a -1 from the helper reaches callers as read.
                Sala.iIntegracionesMas = DBNullToNotNull.GetInt16(reader, i++);
                Sala.iIntegracionesMenos = DBNullToNotNull.GetInt16(reader, i++);

                Sala.iBecadosSEP = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iBecadosSEP == -1)
                {
                    Sala.iBecadosSEP = 0;
                }

                Sala.iSolTramite = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iSolTramite == -1)
                {
                    Sala.iSolTramite = 0;
                }

                Sala.iDispSugerida = DBNullToNotNull.GetInt16(reader, i++);
                if (Sala.iDispSugerida == -1)
                {
                    Sala.iDispSugerida = 0;
                }

                // Here authorised availability is the last column, whereas SEARCH_SALA reads it
                // right after capacity. The two procedures order their columns differently, so
                // their mappings cannot be shared.
                Sala.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                if (Sala.iDispAutorizada == -1)
                {
                    Sala.iDispAutorizada = 0;
                }

                list.Add(Sala);
            }
            reader.Close();

            return list;
        }

        /// <summary>
        /// Writes the counts for one sala, identified by the sala, unit and delegación keys sent as
        /// fixed-length Char. Like the other writes, it returns true whenever ExecuteNonQuery
        /// completes and lets any failure propagate without logging.
        /// </summary>
        public bool UPDATE_SALA_DISPONIBILIDAD_LUGARES(SalaDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_UPDATE_SALA_DISPONIBILIDAD_LUGARES);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.Char, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.sCveDelegacion));
            // The six count parameters use TinyInt, which in SQL Server holds only 0 to 255.
            // Values outside that range, such as -1 or 300, cannot be sent as valid TinyInt
            // values. iDispAutorizada goes as Int and has no such limit.
            cmd.Parameters.Add(NewInputParameter("@p_iInscritos", SqlDbType.TinyInt, dto.iInscritos));
            cmd.Parameters.Add(NewInputParameter("@p_iCambiosMas", SqlDbType.TinyInt, dto.iCambiosMas));
            cmd.Parameters.Add(NewInputParameter("@p_iCambiosMenos", SqlDbType.TinyInt, dto.iCambiosMenos));
            cmd.Parameters.Add(NewInputParameter("@p_iBecadosSEP", SqlDbType.TinyInt, dto.iBecadosSEP));
            cmd.Parameters.Add(NewInputParameter("@p_iSolTramite", SqlDbType.TinyInt, dto.iSolTramite));
            cmd.Parameters.Add(NewInputParameter("@p_iDispSugerida", SqlDbType.TinyInt, dto.iDispSugerida));
            cmd.Parameters.Add(NewInputParameter("@p_iDispAutorizada", SqlDbType.Int, dto.iDispAutorizada));


            bool Insert = false;
            string comand = "";
            comand = "usp_UpdateSalasDisponibilidadLugar @p_CveNumeroSala = " + dto.sCveNumeroSala
                                                              + ", @p_CveNumeroUnidad = " + dto.sCveNumeroUnidad
                                                              + ", @p_CveDelegacion = " + dto.sCveDelegacion
                                                              + ", @p_iInscritos = " + dto.iInscritos.ToString()
                                                              + ", @p_iCambiosMas = " + dto.iCambiosMas.ToString()
                                                              + ", @p_iCambiosMenos = " + dto.iCambiosMenos.ToString()
                                                              + ", @p_iBecadosSEP = " + dto.iBecadosSEP.ToString()
                                                              + ", @p_iSolTramite = " + dto.iSolTramite.ToString()
                                                              + ", @p_iDispSugerida = " + dto.iDispSugerida.ToString()
                                                              + ", @p_iDispAutorizada = " + dto.iDispAutorizada.ToString();
            int result = cmd.ExecuteNonQuery();
            
            Insert = true;

            return Insert;
        }

        /// <summary>
        /// Reads authorised availability for a sala given only its number, with no unit or
        /// delegación. The exactly-one-row rule is the same as in GET_CAPACIDAD_POR_SALA: one row
        /// gives a DTO with only iDispAutorizada set, and zero or several rows give null.
        /// </summary>
        public SalaDto GET_DISPONIBILIDAD_AUTORIZADA_SALA(string cveNumeroSala)
        {
            string sComando = "";
            try
            {
                SalaDto salaDto = null;
                SqlCommand cmd = this.GetNewCommand(SalaDao.SP_DISPONIBILIDAD_AUTORIZADA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_ccveNumeroSala", SqlDbType.VarChar, cveNumeroSala));


                // The log text shows the literal word null when no sala number is given, so a
                // missing key can be told apart from an empty string in the log.
                sComando = "usp_DisponibilidadAutorizada @p_ccveNumeroSala = " + (cveNumeroSala == null ? "null" : cveNumeroSala); 

                int iIndice = 0;

                SqlDataReader reader = cmd.ExecuteReader();
                var salaDtoTemp = (SalaDto)null;
                // With several rows, the count below exceeds 1 and the last row's value is
                // discarded; only a single row yields a result.
                while (reader.Read())
                {
                    int i = 0;
                    salaDtoTemp = new SalaDto();
                    salaDtoTemp.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                    iIndice++;
                }
                reader.Close();

                if (iIndice == 1)
                    salaDto = salaDtoTemp;
                else
                {
                    salaDto = null;
                }
                return salaDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - GET_DISPONIBILIDAD_AUTORIZADA_SALA : " + sComando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends only the three keys; what changes is decided entirely inside the procedure. It
        /// returns true whenever ExecuteNonQuery completes, and any SqlException propagates without
        /// a log entry.
        /// </summary>
        public bool UPDATE_SALA_DISP_AUTORIZADA(SalaDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SalaDao.SP_UPDATE_SALA_DISP_AUTORIZADA);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.Char, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.sCveDelegacion));

            bool Insert = false;
            string comand = "";
            comand = "usp_UpdateSalasDispAutorizada @p_CveNumeroSala = " + dto.sCveNumeroSala
                                                              + ", @p_CveNumeroUnidad = " + dto.sCveNumeroUnidad
                                                              + ", @p_CveDelegacion = " + dto.sCveDelegacion;
            int result = cmd.ExecuteNonQuery();
            
            Insert = true;
            return Insert;
        }

        
        #endregion
    }
}
