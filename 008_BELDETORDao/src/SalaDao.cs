/*
 * Wraps the stored procedures that read and write sala records and return them as DTOs. Each
 * public method builds a command through GetNewCommand from AbstractDao, whose constructor
 * receives the connection and transaction. It adds inputs with NewInputParameter, runs the command
 * as a reader, scalar or non-query, and maps result columns by position with DBNullToNotNull.
 * Because the column index i only counts upward, the procedure's select order and the field order
 * here must match exactly. Methods wrapped in try/catch log a readable call text with the
 * SqlException message through CommonLogger and rethrow. No method here commits or rolls back, so
 * the transaction's outcome rests with the caller.
 */
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;

using BELDETOR.Framework.Util;


namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own beyond what AbstractDao keeps, so every call runs on the
    /// connection and transaction given at construction.
    /// </summary>
    public class SalaDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names, one per operation. Renaming a procedure in the database means
        /// changing only its constant here, except where a method also spells the name out in its
        /// log text.
        /// </summary>
        private const string SP_SEARCH_SALA_MENOR               = "usp_ReadSalasMenorCargaDatos";
        private const string SP_SEARCH_SALA                     = "usp_ReadSala";
        private const string SP_COUNT_MAX_EDAD                  = "usp_ReadSalaNumeroSalaMaxEdad";
        private const string SP_COUNT_MAX_SALA                  = "usp_ReadSalaMax";
        private const string SP_CAPACIDAD_POR_SALA              = "usp_ReadsalasCapXSala";
        private const string   SP_SEARCH_PROYECCION_SALA           = "usp_ReadProyeccion";
        private const string   SP_GET_EXISTE_SALA_EN_UNIDAD        = "usp_ReadSalaExiste";
        private const string   SP_SEARCH_PERS_TEORICO_REAL_SALA    = "usp_IpeReadPersTeoricaRealSala";
        private const string   SP_SEARCH_PERS_TEORICO_REAL_CAT     = "usp_IpeReadPersTeoricaRealCat";

        private const string SP_INSERT_CAPACIDAD_SALA           = "usp_CreateSala";
        private const string SP_UPDATE_CAPACIDAD_SALA        = "usp_UpdateSala";

        private const string SP_SEARCH_SALA_PREESCOLAR = "usp_ReadSalaPreescolar";

        private const string SP_COUNT_MAX_SALA_CAP = "usp_ReadSalaRegCap";
        private const string SP_COUNT_EXISTE_PREESCOLAR = "usp_ReadSalasExistePreescolar";
        /// <summary>
        /// Despite the Create prefix in the procedure name, SEARCH_SALASDISPONIBILIDAD runs this
        /// one with ExecuteReader and reads its result set.
        /// </summary>
        private const string SP_READ_SALA_DISPONIBILIDAD = "usp_CreateDisponibilidadSalas";
        private const string SP_GETDISPONIBILIDAD_POR_SALA = "usp_ReadDisponibilidadxSala";
        private const string SP_DISPONIBILIDAD_AUTORIZADA = "usp_DisponibilidadAutorizada";
        private const string SP_SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS = "usp_ReadAutorizaDisponibilidadLugares";
        private const string SP_UPDATE_SALA_DISPONIBILIDAD_LUGARES = "usp_UpdateSalasDisponibilidadLugar";
        private const string SP_UPDATE_SALA_DISP_AUTORIZADA = "usp_UpdateSalasDispAutorizada";





        /// <summary>
        /// Hands the connection and transaction to AbstractDao; this class neither opens nor
        /// disposes them.
        /// </summary>
        public SalaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Runs a procedure that takes no parameters and maps two columns per row, number and
        /// description. An empty result set gives an empty list, never null.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_SALA_MENOR()
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SALA_MENOR);
            cmd.CommandType = CommandType.StoredProcedure;
            SqlDataReader reader = cmd.ExecuteReader();
            List<SalaExtendedDto> list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                SalaExtendedDto dto;
                // i restarts at zero for each row and is advanced after every read, so each
                // DBNullToNotNull call takes the next column in select order.
                int i = 0;
                dto = new SalaExtendedDto();
                dto.sCveNumeroSala                         = DBNullToNotNull.GetString(reader, i++);
                dto.sDescripcion                           = DBNullToNotNull.GetString(reader, i++);
                list.Add(dto);
            }
            // The reader has to be closed before another command runs on the same connection.
            // Without MARS a SqlConnection allows only one open reader at a time.
            reader.Close();
            return list;
        }

        /// <summary>
        /// Filters by unit and delegation and maps 13 columns in this order: sala, unit,
        /// delegation, capacity, authorised availability, six counts, last update, description.
        /// Exceptions are not caught or logged here.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_SALA(SalaExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SALA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            SqlDataReader reader = cmd.ExecuteReader();
            List<SalaExtendedDto> list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                SalaExtendedDto dtoNew;
                int i = 0;
                dtoNew = new SalaExtendedDto();
                dtoNew.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                dtoNew.sCveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                dtoNew.sCveDelegacion = DBNullToNotNull.GetString(reader, i++);
                dtoNew.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
				dtoNew.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                // Replaces a -1 read value with 0, so callers of this method never see -1 in this
                // field. For example, -1 becomes 0 and 5 stays 5. The same rule follows for every
                // count below.
                if (dtoNew.iDispAutorizada == -1)
                {
                    dtoNew.iDispAutorizada = 0;
                }

                // The six counts from here on are read with GetInt16, while capacity and
                // authorised availability above are read with GetInt.
                dtoNew.iInscritos = DBNullToNotNull.GetInt16(reader, i++);
                if (dtoNew.iInscritos == -1)
                {
                    dtoNew.iInscritos = 0;
                }

                dtoNew.iCambiosMas = DBNullToNotNull.GetInt16(reader, i++);
                if (dtoNew.iCambiosMas == -1)
                {
                    dtoNew.iCambiosMas = 0;
                }

                dtoNew.iCambiosMenos = DBNullToNotNull.GetInt16(reader, i++);
                if (dtoNew.iCambiosMenos == -1)
                {
                    dtoNew.iCambiosMenos = 0;
                }

                dtoNew.iBecadosSEP = DBNullToNotNull.GetInt16(reader, i++);
                if (dtoNew.iBecadosSEP == -1)
                {
                    dtoNew.iBecadosSEP = 0;
                }

                dtoNew.iSolTramite = DBNullToNotNull.GetInt16(reader, i++);
                if (dtoNew.iSolTramite == -1)
                {
                    dtoNew.iSolTramite = 0;
                }

                dtoNew.iDispSugerida = DBNullToNotNull.GetInt16(reader, i++);
                if (dtoNew.iDispSugerida == -1)
                {
                    dtoNew.iDispSugerida = 0;
                }

                dtoNew.dUltimaActualizacion = DBNullToNotNull.GetDateTime(reader, i++);
                dtoNew.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                // Esquema and localidad are not in the result set. They are copied from Constants
                // into every returned row.
                dtoNew.sCveEsquema = Constants.gsCveEsquema;
                dtoNew.sCveLocalidad = Constants.gsCveLocalidad;
                list.Add(dtoNew);
            }
            reader.Close();
            return list;
        }

        /// <summary>
        /// ExecuteScalar takes the first column of the first row. If the procedure returns no rows,
        /// it yields null and Convert.ToInt64 turns that into 0. A DBNull value would make Convert
        /// throw InvalidCastException, which the SqlException catch does not handle.
        /// </summary>
        public Int64 COUNT_MAX_EDAD()
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_MAX_EDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                // strSql is set only after the command is built. A failure before this point logs
                // an empty call text.
                strSql = SP_COUNT_MAX_EDAD;
                Int64 iTotal = 0;
                iTotal = Convert.ToInt64(cmd.ExecuteScalar());
                return iTotal;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - COUNT_MAX_EDAD : " + strSql + " | Error: " + ex.Message);
                // Rethrows after logging, so the caller still receives the SqlException. Only
                // SqlException is caught.
                throw ex;
            }
        }


        /// <summary>
        /// Same scalar pattern as COUNT_MAX_EDAD: no parameters, and no rows becomes 0.
        /// </summary>
        public Int64 COUNT_MAX_SALA()
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_MAX_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                strSql = SP_COUNT_MAX_SALA;
                Int64 iTotal = 0;
                iTotal = Convert.ToInt64(cmd.ExecuteScalar());
                return iTotal;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - COUNT_MAX_SALA : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Returns a SalaDto only when the procedure yields exactly one row. For example, zero rows
        /// give null, and two rows also give null even though dtonew holds the second row's
        /// capacity. Only iCapacidad is filled; the key fields of the input are not copied into the
        /// result.
        /// </summary>
        public SalaDto GET_CAPACIDAD_POR_SALA(SalaDto dto)
        {
            string strSql = "";
            try
            {
                SalaDto newdto = null;
                SqlCommand cmd = GetNewCommand(SP_CAPACIDAD_POR_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_ccvenumerosala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(NewInputParameter("@p_ccvenumerounidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_ccveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                // Builds the log text by hand and prints "null" for missing keys. The command
                // itself uses the parameters added above, not this string.
                strSql = "usp_ReadsalasCapXSala @p_ccvenumerosala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) + ", @p_ccvenumerounidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_ccveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);
                Int32 count = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                SalaDto dtonew = null;
                while (reader.Read())
                {
                    int i = 0;
                    dtonew = new SalaDto();
                    dtonew.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    count++;
                }
                reader.Close();
                // count guards the single-row rule: 1 returns the mapped DTO, and any other count
                // returns null.
                if (count == 1)
                    newdto = dtonew;
                else
                {
                    newdto = null;
                }
                return newdto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - GET_CAPACIDAD_POR_SALA : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Filters by delegation, unit and turno. dto.dFechaRegistro is sent as the projection date
        /// parameter. Each of the 10 columns per row describes a child with current and next sala
        /// plus turno.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_PROYECCION_SALA(SalaNinoDto dto)
        {
            string strSql = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PROYECCION_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaProyeccion", SqlDbType.DateTime, dto.dFechaRegistro));
                // The date appears in the log as ToShortDateString, which follows the current
                // culture. The parameter itself is sent as a full DateTime.
                strSql = "usp_ReadProyeccion " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) + ", @p_dFechaProyeccion = " + dto.dFechaRegistro.ToShortDateString();
                SqlDataReader reader = cmd.ExecuteReader();
                List<SalaNinoExtendedDto> list = new List<SalaNinoExtendedDto>();
                while (reader.Read())
                {
                    int i = 0;
                    SalaNinoExtendedDto dtos = new SalaNinoExtendedDto();
                    dtos.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtos.sNombreMenor = DBNullToNotNull.GetString(reader, i++);
                    dtos.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    dtos.iCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    dtos.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtos.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                    dtos.sCveNumeroSalaSig = DBNullToNotNull.GetString(reader, i++);
                    dtos.sDescSalaSig = DBNullToNotNull.GetString(reader, i++);
                    dtos.sCveTurno = DBNullToNotNull.GetString(reader, i++);
                    dtos.sDescripcionTurno = DBNullToNotNull.GetString(reader, i++);
                    list.Add(dtos);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_PROYECCION_SALA : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the scalar as Int64 and leaves its meaning to the caller. An empty result gives
        /// 0 through Convert.ToInt64.
        /// </summary>
        public Int64 GET_EXISTE_SALA_EN_UNIDAD(SalaNinoDto dto)
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_EXISTE_SALA_EN_UNIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                strSql = "usp_ReadSalaExiste " + "@p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);
                Int64 iTotal = 0;
                iTotal = Convert.ToInt64(cmd.ExecuteScalar());
                return iTotal;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - GET_EXISTE_SALA_EN_UNIDAD : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// sobreinsc is sent as a SQL bit. Each row maps 12 columns per sala and turno, ending with
        /// an indicator and iComodin.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_PERS_TEORICO_REAL_SALA(Boolean sobreinsc)
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERS_TEORICO_REAL_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_sobreinsc", SqlDbType.Bit, sobreinsc));
                // bool.ToString gives True or False in the log text; the parameter carries the bit
                // value.
                strSql = "usp_IpeReadPersTeoricaRealSala " + "@p_sobreinsc =" + sobreinsc.ToString();
                SqlDataReader reader = cmd.ExecuteReader();
                List<SalaExtendedDto> list = new List<SalaExtendedDto>();
                while (reader.Read())
                {
                    int i = 0;
                     SalaExtendedDto dtos = new SalaExtendedDto();
                    dtos.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtos.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                    dtos.sCveTurno = DBNullToNotNull.GetString(reader, i++);
                    dtos.sDescTurno = DBNullToNotNull.GetString(reader, i++);
                    dtos.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    dtos.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                    dtos.iNinosInscritos = DBNullToNotNull.GetInt(reader, i++);
                    dtos.iPlantillaTeorica = DBNullToNotNull.GetInt(reader, i++);
                    dtos.iPlantillaContratada = DBNullToNotNull.GetInt(reader, i++);
                    dtos.sDiferenciaPlantilla = DBNullToNotNull.GetString(reader, i++);
                    // The decimal is formatted with the "p" specifier, which multiplies by 100 and
                    // adds the culture's percent sign. For example, 0.25 becomes 25.00 with a
                    // percent sign. The DTO keeps only this string, not the number.
                    dtos.sIndicador = (DBNullToNotNull.GetDecimal(reader, i++)).ToString("p");
                    dtos.iComodin = DBNullToNotNull.GetInt(reader, i++);
                    list.Add(dtos);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_PERS_TEORICO_REAL_SALA : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Same report grouped by category and turno instead of sala. It maps 10 columns with no
        /// sala key, authorised availability or iComodin.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_PERS_TEORICO_REAL_CAT()
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERS_TEORICO_REAL_CAT);
                cmd.CommandType = CommandType.StoredProcedure;
                strSql = SP_SEARCH_PERS_TEORICO_REAL_CAT;
                SqlDataReader reader = cmd.ExecuteReader();
                List<SalaExtendedDto> list = new List<SalaExtendedDto>();
                while (reader.Read())
                {
                    int i = 0;
                    SalaExtendedDto dtos = new SalaExtendedDto();
                    dtos.siCveCategoria = DBNullToNotNull.GetInt16(reader, i++);
                    dtos.sDescCategoria = DBNullToNotNull.GetString(reader, i++);
                    dtos.sCveTurno = DBNullToNotNull.GetString(reader, i++);
                    dtos.sDescTurno = DBNullToNotNull.GetString(reader, i++);
                    dtos.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    dtos.iNinosInscritos = DBNullToNotNull.GetInt(reader, i++);
                    dtos.iPlantillaTeorica = DBNullToNotNull.GetInt(reader, i++);
                    dtos.iPlantillaContratada = DBNullToNotNull.GetInt(reader, i++);
                    dtos.sDiferenciaPlantilla = DBNullToNotNull.GetString(reader, i++);
                    // Formatted as a percentage string in the same way as the per-sala indicator.
                    dtos.sIndicador = (DBNullToNotNull.GetDecimal(reader, i++)).ToString("p");
                    list.Add(dtos);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_PERS_TEORICO_REAL_CAT : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Sends the three keys and the capacity. Returns true whenever ExecuteNonQuery completes
        /// without throwing. Any database error escapes uncaught and unlogged.
        /// </summary>
        public Boolean INSERT_CAPACIDAD_SALA(SalaDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_INSERT_CAPACIDAD_SALA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            cmd.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
            bool iRegistros = false;
            int i = cmd.ExecuteNonQuery();
            iRegistros = true;
            return iRegistros;
        }

        /// <summary>
        /// Takes the same four inputs as the insert, run through usp_UpdateSala. true means only
        /// that execution did not throw.
        /// </summary>
        public Boolean UPDATE_CAPACIDAD_SALA(SalaDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_CAPACIDAD_SALA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            cmd.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
            bool iRegistros = false;
            int i = cmd.ExecuteNonQuery();
            iRegistros = true;
            return iRegistros;
        }


        /// <summary>
        /// Filters like SEARCH_SALA but maps only five columns. It applies no -1 to 0 replacement
        /// and sets no Constants values.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_SALA_PREESCOLAR(SalaExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SALA_PREESCOLAR);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            SqlDataReader reader = cmd.ExecuteReader();
            List<SalaExtendedDto> list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                SalaExtendedDto dtoNew;
                int i = 0;
                dtoNew = new SalaExtendedDto();
                dtoNew.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                dtoNew.sCveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                dtoNew.sCveDelegacion = DBNullToNotNull.GetString(reader, i++);
                dtoNew.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                dtoNew.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                list.Add(dtoNew);
            }
            reader.Close();
            return list;
        }

        /// <summary>
        /// Scalar count with no parameters; an empty result becomes 0.
        /// </summary>
        public Int64 COUNT_MAX_SALA_CAP()
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_MAX_SALA_CAP);
                cmd.CommandType = CommandType.StoredProcedure;
                strSql = SP_COUNT_MAX_SALA_CAP;
                Int64 iTotal = 0;
                iTotal = Convert.ToInt64(cmd.ExecuteScalar());
                return iTotal;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - COUNT_MAX_SALA_CAP : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Scalar count with no parameters; an empty result becomes 0.
        /// </summary>
        public Int64 COUNT_EXISTE_PREESCOLAR()
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_EXISTE_PREESCOLAR);
                cmd.CommandType = CommandType.StoredProcedure;
                strSql = SP_COUNT_EXISTE_PREESCOLAR;
                Int64 iTotal = 0;
                iTotal = Convert.ToInt64(cmd.ExecuteScalar());
                return iTotal;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - COUNT_EXISTE_PREESCOLAR : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends mesInfo as the year-month parameter as given. Each row maps sala, capacity,
        /// occupied, available and the month text, in that order.
        /// </summary>
        public List<SalaExtendedDispDto> SEARCH_SALASDISPONIBILIDAD(string mesInfo)
        {
            List<SalaExtendedDispDto> list = new List<SalaExtendedDispDto>();
            string strSql = string.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_READ_SALA_DISPONIBILIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cAnioMesActual", SqlDbType.VarChar, mesInfo));
                SqlDataReader reader = cmd.ExecuteReader();
                while (reader.Read())
                {
                    SalaExtendedDispDto dtonew;
                    int i = 0;
                    dtonew = new SalaExtendedDispDto();
                    dtonew.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtonew.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    dtonew.iOcupados = DBNullToNotNull.GetInt(reader, i++);
                    dtonew.iDisponibles = DBNullToNotNull.GetInt(reader, i++);
                    dtonew.sMesInfo = DBNullToNotNull.GetString(reader, i++);
                    list.Add(dtonew);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SEARCH_SALASDISPONIBILIDAD : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Always returns a non-null DTO. With no rows its fields keep their defaults, and with
        /// several rows the last row's values win. Errors are logged under the label
        /// SP_GETDISPONIBILIDAD_POR_SALA rather than the method name.
        /// </summary>
        public SalaExtendedDispDto DISPONIBILIDAD_POR_SALA(string cCveNumeroSala)
        {
            string strSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GETDISPONIBILIDAD_POR_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, cCveNumeroSala));
                strSql = SP_GETDISPONIBILIDAD_POR_SALA;
                SqlDataReader reader = cmd.ExecuteReader();
                SalaExtendedDispDto dtonew = new SalaExtendedDispDto();
                while (reader.Read())
                {
                    int i = 0;
                    dtonew.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtonew.iDisponibles = DBNullToNotNull.GetInt(reader, i++);
                }
                reader.Close();
                return dtonew;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - SP_GETDISPONIBILIDAD_POR_SALA : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #region "Disponibilidad Disp_Autorizada_Sala"

        /// <summary>
        /// Takes no parameters and maps nine columns per row. Authorised availability comes last
        /// here, while SEARCH_SALA reads it fifth, so the two mappings are not interchangeable.
        /// Every count except capacity gets the -1 to 0 replacement.
        /// </summary>
        public List<SalaExtendedDto> SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS()
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS);
            cmd.CommandType = CommandType.StoredProcedure;
            SqlDataReader reader = cmd.ExecuteReader();
            List<SalaExtendedDto> list = new List<SalaExtendedDto>();
            while (reader.Read())
            {
                SalaExtendedDto dto;
                int i = 0;
                dto = new SalaExtendedDto();
                dto.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);

                string descripcion = DBNullToNotNull.GetString(reader, i++);
                // Only this method trims the description, removing leading and trailing whitespace
                // before it reaches the DTO.
                dto.sDescripcion = descripcion.Trim();

                dto.iCapacidad = DBNullToNotNull.GetInt(reader, i++);

                dto.iInscritos = DBNullToNotNull.GetInt16(reader, i++);
                if (dto.iInscritos == -1)
                {
                    dto.iInscritos = 0;
                }

                dto.iCambiosMas = DBNullToNotNull.GetInt16(reader, i++);
                if (dto.iCambiosMas == -1)
                {
                    dto.iCambiosMas = 0;
                }

                dto.iCambiosMenos = DBNullToNotNull.GetInt16(reader, i++);
                if (dto.iCambiosMenos == -1)
                {
                    dto.iCambiosMenos = 0;
                }

                dto.iBecadosSEP = DBNullToNotNull.GetInt16(reader, i++);
                if (dto.iBecadosSEP == -1)
                {
                    dto.iBecadosSEP = 0;
                }

                dto.iSolTramite = DBNullToNotNull.GetInt16(reader, i++);
                if (dto.iSolTramite == -1)
                {
                    dto.iSolTramite = 0;
                }

                dto.iDispSugerida = DBNullToNotNull.GetInt16(reader, i++);
                if (dto.iDispSugerida == -1)
                {
                    dto.iDispSugerida = 0;
                }

                // Read with GetInt, like capacity, while the six counts above use GetInt16.
                dto.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                if (dto.iDispAutorizada == -1)
                {
                    dto.iDispAutorizada = 0;
                }
                list.Add(dto);
            }
            reader.Close();
            return list;
        }

        /// <summary>
        /// Writes back one sala's counts. The three keys go as Char, the six counts as TinyInt and
        /// authorised availability as Int. TinyInt values must fit 0 to 255, which is why the reads
        /// above turn -1 into 0 before a DTO is sent back.
        /// </summary>
        public Boolean UPDATE_SALA_DISPONIBILIDAD_LUGARES(SalaDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_SALA_DISPONIBILIDAD_LUGARES);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.Char, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.sCveDelegacion));
            cmd.Parameters.Add(NewInputParameter("@p_iInscritos", SqlDbType.TinyInt, dto.iInscritos));
            cmd.Parameters.Add(NewInputParameter("@p_iCambiosMas", SqlDbType.TinyInt, dto.iCambiosMas));
            cmd.Parameters.Add(NewInputParameter("@p_iCambiosMenos", SqlDbType.TinyInt, dto.iCambiosMenos));
            cmd.Parameters.Add(NewInputParameter("@p_iBecadosSEP", SqlDbType.TinyInt, dto.iBecadosSEP));
            cmd.Parameters.Add(NewInputParameter("@p_iSolTramite", SqlDbType.TinyInt, dto.iSolTramite));
            cmd.Parameters.Add(NewInputParameter("@p_iDispSugerida", SqlDbType.TinyInt, dto.iDispSugerida));
            cmd.Parameters.Add(NewInputParameter("@p_iDispAutorizada", SqlDbType.Int, dto.iDispAutorizada));
            

            bool iRegistros = false;
            String strSql = "";
            strSql = strSql = "usp_UpdateSalasDisponibilidadLugar " + "@p_CveNumeroSala = " + dto.sCveNumeroSala + ", @p_CveNumeroUnidad = " + dto.sCveNumeroUnidad + ", @p_CveDelegacion = " + dto.sCveDelegacion + ", @p_iInscritos = " + dto.iInscritos + ", @p_iCambiosMas = " + dto.iCambiosMas + ", @p_iCambiosMenos = " + dto.iCambiosMenos + ", @p_iBecadosSEP = " + dto.iBecadosSEP + ", @p_iSolTramite = " + dto.iSolTramite + ", @p_iDispSugerida = " + dto.iDispSugerida + ", @p_iDispAutorizada = " + dto.iDispAutorizada;
            // Returns true whenever execution does not throw. The caller's transaction decides
            // whether the change persists.
            int i = cmd.ExecuteNonQuery();
            iRegistros = true;
            return iRegistros;
        }

        /// <summary>
        /// Looks up authorised availability by sala key alone, with no unit or delegation. Like
        /// GET_CAPACIDAD_POR_SALA, it returns a DTO only for exactly one row and null otherwise.
        /// Unlike the list reads, a -1 value is passed through unchanged.
        /// </summary>
        public SalaDto GET_DISPONIBILIDAD_AUTORIZADA_SALA(string cveNumeroSala)
        {
            string strSql = "";
            try
            {
                SalaDto newdto = null;
                SqlCommand cmd = GetNewCommand(SP_DISPONIBILIDAD_AUTORIZADA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_ccveNumeroSala", SqlDbType.VarChar, cveNumeroSala));
                strSql = "usp_DisponibilidadAutorizada @p_ccveNumeroSala = " + (cveNumeroSala == null ? "null" : cveNumeroSala);
                Int32 count = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                SalaDto dtonew = null;
                while (reader.Read())
                {
                    int i = 0;
                    dtonew = new SalaDto();
                    dtonew.iDispAutorizada = DBNullToNotNull.GetInt(reader, i++);
                    count++;
                }
                reader.Close();
                // Zero rows or more than one row both yield null, so callers must handle null.
                if (count == 1)
                    newdto = dtonew;
                else
                {
                    newdto = null;
                }
                return newdto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaDao - GET_DISPONIBILIDAD_AUTORIZADA_SALA : " + strSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends only the three keys as Char and no count values. Any change to authorised
        /// availability is left to usp_UpdateSalasDispAutorizada. Returns true unless execution
        /// throws.
        /// </summary>
        public Boolean UPDATE_SALA_DISP_AUTORIZADA(SalaDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_SALA_DISP_AUTORIZADA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.Char, dto.sCveNumeroSala));
            cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.sCveDelegacion));


            bool iRegistros = false;
            String strSql = "";
            strSql = strSql = "usp_UpdateSalasDisponibilidadLugar " + "@p_CveNumeroSala = " + dto.sCveNumeroSala + ", @p_CveNumeroUnidad = " + dto.sCveNumeroUnidad + ", @p_CveDelegacion = " + dto.sCveDelegacion;
            int i = cmd.ExecuteNonQuery();
            iRegistros = true;
            return iRegistros;
        }

        #endregion

    }
}
