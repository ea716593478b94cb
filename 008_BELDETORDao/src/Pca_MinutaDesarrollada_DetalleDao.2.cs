/*
 * Data access for minuta detail rows: every public method runs one stored procedure on commands
 * from GetNewCommand, built over the connection and transaction handed to the base class. Two sync
 * reads share PopulateAll, which maps columns by position. The preview read also maps by position,
 * while the substitution and report reads map by column name into nested DTOs. Every public method
 * catches SqlException and logs the procedure call text held in a local query string. Some rethrow
 * the same SqlException; others throw a plain Exception that carries only the message.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own; the connection and transaction given to the constructor are kept
    /// by AbstractDao, and every method here takes its command from that base.
    /// </summary>
    public class Pca_MinutaDesarrollada_DetalleDao : AbstractDao
    {
        #region Sp_Constants

        /// <summary>
        /// Used twice: by the plain sync read, and by the Env sync read when estatus is 1.
        /// </summary>
        private const string SP_SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC = "usp_ReadSyncPca_MinutaDesarrollada_Detalle";
        private const string SP_UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC = "usp_UpdateSyncPca_MinutaDesarrollada_Detalle";

        /// <summary>
        /// Returns a positional eight-column result that SEARCH_PREVIEW_MENU_MODIFICADO reads by
        /// ordinal, so its column order matters.
        /// </summary>
        private const string SP_SEARCH_PREVIEW_MENU_MODIFICADO = "usp_Pca_ReadPlatilloIntercambioTA";

        /// <summary>
        /// Read by SEARCH_MINUTA_DESARROLLADA_DETALLE_INGREDIENTES_SUSTITUCION with three integer
        /// filters; its result is read by column name.
        /// </summary>
        private const string SP_SEARCH_MIN_DES_DET_INGREDIENTES_SUSTITUCION = "usp_Pca_SearchIngredientesByMinDesAndRegAliAndTiemAliAndPlat";
        /// <summary>
        /// Runs the substitution and returns one flag column that
        /// UPDATE_MINUTA_DESARROLLADA_DETELLE_INGREDIENTE_SUSTITUCION reads as a Boolean.
        /// </summary>
        private const string SP_UPDATE_INGREDIENTES_SUSTITUCION = "usp_Pca_GeneraSustitucionIngredientes";

        /// <summary>
        /// This procedure and the next one must expose the same column names, because the two
        /// report readers below map them with identical code.
        /// </summary>
        private const string SP_SEARCH_MINUTAS_ORIGINALES_DETALLE = "usp_Pca_ReadMinutasRdsDetalle";

        private const string SP_SEARCH_MINUTAS_SUSTITUIDAS_DETALLE = "usp_Pca_ReadMinutasSustituidasRdsDetalle";

        #endregion

        #region Constructors

        /// <summary>
        /// Passes both objects straight to AbstractDao; the caller owns opening the connection and
        /// committing or rolling back the transaction.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        #endregion

        /// <summary>
        /// Maps the current reader row by ordinal, not by name, so every procedure feeding it must
        /// return exactly these 19 columns in this order: column 0 goes to
        /// iCveMinutaDesarrollada_Detalle, 9 to the regime key as a small int, 12 to the meal-time
        /// key as a small int, 17 to cHoraProgramada and 18 to cClasificacionReporteMinuta. Adding
        /// or reordering a column in the procedure shifts every later field, so this list and the
        /// procedure must change together.
        /// </summary>
        private Pca_MinutaDesarrollada_DetalleDto PopulateAll(SqlDataReader dr)
        {
            // Post-incremented on each read, so the first field reads ordinal 0 and the last reads
            // ordinal 18.
            Int32 index = 0;
            Pca_MinutaDesarrollada_DetalleDto DtoOut = new Pca_MinutaDesarrollada_DetalleDto()
            {
                iCveMinutaDesarrollada_Detalle = DBNullToNotNull.GetInt(dr, index++),
                CveNumeroUnidad = DBNullToNotNull.GetString(dr, index++),
                CveDelegacion = DBNullToNotNull.GetString(dr, index++),
                CveEsquema = DBNullToNotNull.GetString(dr, index++),
                CveLocalidad = DBNullToNotNull.GetString(dr, index++),
                iCveMinutaDesarrollada = DBNullToNotNull.GetInt(dr, index++),
                iCveMenuPlatilloDesarrollado = DBNullToNotNull.GetInt(dr, index++),
                iCveIngrediente = DBNullToNotNull.GetInt(dr, index++),
                iCveCatIngredienteSustitucion = DBNullToNotNull.GetInt(dr, index++),
                iCveCatRegimenAlimenticio = DBNullToNotNull.GetSmallInt(dr, index++),
                iCveCatPlatillo = DBNullToNotNull.GetInt(dr, index++),
                iCveHorarioAlimentacion = DBNullToNotNull.GetInt(dr, index++),
                iCveCatTiempoAlimentacion = DBNullToNotNull.GetSmallInt(dr, index++),
                iCveMenu = DBNullToNotNull.GetInt(dr, index++),
                dCantidadIngredienteOriginal = DBNullToNotNull.GetDecimal(dr, index++),
                dCantidadIngredienteSustituido = DBNullToNotNull.GetDecimal(dr, index++),
                iAsistentes = DBNullToNotNull.GetInt(dr, index++),
                cHoraProgramada = DBNullToNotNull.GetString(dr, index++),
                cClasificacionReporteMinuta = DBNullToNotNull.GetString(dr, index++)
            };

            return DtoOut;
        }

        /// <summary>
        /// Runs the sync read procedure with no parameters and turns every returned row into a DTO
        /// through PopulateAll; an empty result gives an empty list, not null.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDto> SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC()
        {
            string query = "";
            SqlCommand cmd = this.GetNewCommand(SP_SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;

            // Only the procedure name is kept for the log, since this call sends no parameters.
            query = SP_SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC;
            Int32 rowsAffected = 0;
            SqlDataReader dr = null;

            try
            {
                // The reader is declared outside the try so the finally block can still reach it
                // when execution or reading fails.
                dr = cmd.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleDto> ListOut = new List<Pca_MinutaDesarrollada_DetalleDto>();
                while (dr.Read())
                {
                    Pca_MinutaDesarrollada_DetalleDto DtoOut = this.PopulateAll(dr);
                    ListOut.Add(DtoOut);
                    rowsAffected++;
                }
                return ListOut;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC : " + query + " | Error: " + sqlException.Message);
                // Rethrows the same SqlException, so callers can still catch it by type.
                throw sqlException;
            }
            finally
            {
                // Runs on both the return path and the exception path; the null check covers an
                // ExecuteReader that threw before a reader existed, and the IsClosed check skips a
                // reader that is already closed.
                if (dr != null && !dr.IsClosed) dr.Close();
            }
        }

        /// <summary>
        /// Picks the procedure from estatus: 1 runs the same procedure as
        /// SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC; any other value, for example 0 or 2, runs
        /// the Env variant. Both results go through PopulateAll, so the Env procedure must return
        /// the same 19 columns in the same order.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDto> SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC_ENV(Int32 estatus)
        {
            string query = "";
            string procedure;

            if (estatus == 1)
            {
                procedure = SP_SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC;
            }
            else
            {
                procedure = "usp_ReadSyncPca_MinutaDesarrollada_DetalleEnv";
            }

            SqlCommand cmd = this.GetNewCommand(procedure);
            cmd.CommandType = CommandType.StoredProcedure;

            // The log text holds whichever procedure was chosen, so a logged failure shows which
            // branch ran.
            query = procedure;
            Int32 rowsAffected = 0;
            SqlDataReader dr = null;

            try
            {
                dr = cmd.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleDto> ListOut = new List<Pca_MinutaDesarrollada_DetalleDto>();
                while (dr.Read())
                {
                    Pca_MinutaDesarrollada_DetalleDto DtoOut = this.PopulateAll(dr);
                    ListOut.Add(DtoOut);
                    rowsAffected++;
                }
                return ListOut;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC : " + query + " | Error: " + sqlException.Message);
                throw sqlException;
            }
            finally
            {
                // Closes the reader on both success and failure, as in the plain sync read.
                if (dr != null && !dr.IsClosed) dr.Close();
            }
        }

        /// <summary>
        /// Sends only the detail key and the four location keys from dto; the other DTO fields are
        /// ignored. The method returns true whenever the procedure runs without a SqlException,
        /// even if it changed no rows.
        /// </summary>
        public Boolean UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC(Pca_MinutaDesarrollada_DetalleDto dto)
        {
            string query = "";
            try
            {
                // The command is created inside the try, so a SqlException raised while the
                // command is created is also logged and wrapped.
                SqlCommand cmd = this.GetNewCommand(SP_UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada_Detalle", SqlDbType.Int, dto.iCveMinutaDesarrollada_Detalle));
                cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                cmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // The log text calls ToString on the four string fields, so each must be non-null.
                // A null one throws NullReferenceException here, before the update runs, and that
                // exception is not handled by the SqlException catch below.
                query = "usp_UpdateSyncPca_MinutaDesarrollada_Detalle" +
                    "  @p_iCveMinutaDesarrollada_Detalle = " + dto.iCveMinutaDesarrollada_Detalle.ToString() +
                    " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() +
                    " @p_CveDelegacion = " + dto.CveDelegacion.ToString() +
                    " @p_CveEsquema = " + dto.CveEsquema.ToString() +
                 " @p_CveLocalidad = " + dto.CveLocalidad.ToString();

                Boolean updated = false;
                // The affected row count is not checked, so zero rows updated still yields true
                // below.
                Int32 rowsAffected = cmd.ExecuteNonQuery();
                updated = true;

                return updated;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC : " + query + " | Error: " + sqlException.Message);
                // Wraps the error in a plain Exception whose message repeats the logged text, so
                // callers that catch SqlException will not catch this one.
                throw new Exception("Pca_MinutaDesarrollada_DetalleDao - UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC : " + query + " | Error: " + sqlException.Message);
            }
        }

        /// <summary>
        /// Reads a preview of the changed menu for the minutas from
        /// dto.Pca_MinutaDesarrolladaDto.iCveMinutaDesarrollada, sent as the initial one, to
        /// dto.iCveMinutaDesarrollada, sent as the final one, filtered by regime.
        /// dto.Pca_MinutaDesarrolladaDto must therefore be set, or the call throws
        /// NullReferenceException before anything runs.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDto> SEARCH_PREVIEW_MENU_MODIFICADO(Pca_MinutaDesarrollada_DetalleDto dto)
        {
            string query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PREVIEW_MENU_MODIFICADO);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                // All three parameters are declared as VarChar, and each integer value goes into
                // that parameter type.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMinutaInicial", System.Data.SqlDbType.VarChar, dto.Pca_MinutaDesarrolladaDto.iCveMinutaDesarrollada));

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMinutalFinal", System.Data.SqlDbType.VarChar, dto.iCveMinutaDesarrollada));

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iRegimenAlimenticio", System.Data.SqlDbType.VarChar, dto.iCveCatRegimenAlimenticio));

                // A regime with no value is logged as the word null; the other two keys are
                // formatted with ToString.
                query = "usp_Pca_ReadPlatilloIntercambioTA @p_iMinutaInicial = " + dto.Pca_MinutaDesarrolladaDto.iCveMinutaDesarrollada.ToString() + ", @p_iMinutalFinal = " + dto.iCveMinutaDesarrollada.ToString() + ", @p_iRegimenAlimenticio = " + (!dto.iCveCatRegimenAlimenticio.HasValue ? "null" : dto.iCveCatRegimenAlimenticio.ToString());

                List<Pca_MinutaDesarrollada_DetalleDto> ListOut = new List<Pca_MinutaDesarrollada_DetalleDto>();
                // There is no finally here; the reader is closed only after the loop completes.
                SqlDataReader dr = cmd.ExecuteReader();
                Pca_MinutaDesarrollada_DetalleDto DtoOut;
                while (dr.Read())
                {
                    // Ordinal mapping over eight columns: 0 minuta number, 1 regime key, 2 regime
                    // name, 3 meal-time key, 4 meal-time name, 5 dish key, 6 dish name, 7
                    // kilocalories. The nested DTOs written below must already exist on a freshly
                    // constructed DTO, otherwise these assignments throw.
                    Int32 index = 0;
                    DtoOut = new Pca_MinutaDesarrollada_DetalleDto();
                    DtoOut.Pca_MinutaDesarrolladaDto.iNumeroMinuta = DBNullToNotNull.GetInt(dr, index++);
                    DtoOut.iCveCatRegimenAlimenticio = DBNullToNotNull.GetInt16(dr, index++);
                    DtoOut.Pca_CatRegimenAlimenticioDto.cDescripcion = DBNullToNotNull.GetString(dr, index++);
                    DtoOut.iCveCatTiempoAlimentacion = DBNullToNotNull.GetInt16(dr, index++);
                    DtoOut.Pca_CatTiempoAlimentacionDto.cDescripcion = DBNullToNotNull.GetString(dr, index++);
                    DtoOut.iCveCatPlatillo = DBNullToNotNull.GetInt(dr, index++);
                    DtoOut.Pca_CatPlatilloDto.cDescripcion = DBNullToNotNull.GetString(dr, index++);
                    DtoOut.Pca_IngredienteDto.dKilocalorias = DBNullToNotNull.GetDecimal(dr, index++);
                    ListOut.Add(DtoOut);
                }
                dr.Close();
                return ListOut;
            }
            catch (SqlException sqlException)
            {
                // The log prefix differs from the class name, so a search of the log for this DAO
                // by its own name will not find this entry.
                CommonLogger.EscribeLog("NinoDao - SEARCH_PREVIEW_MENU_MODIFICADO : " + query + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #region Metods Procedures
        /// <summary>
        /// Lists, for one minuta, one meal schedule and one dish, each original ingredient next to
        /// its substitute and the substitute's group, reading columns by name.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDto> SEARCH_MINUTA_DESARROLLADA_DETALLE_INGREDIENTES_SUSTITUCION(Int32 iCveMinutaDesarrollada, Int32 iCveHorarioAlimentacion, Int32 iCveCatPlatillo)
        {
            string query = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_MIN_DES_DET_INGREDIENTES_SUSTITUCION);
                cmd.CommandType = CommandType.StoredProcedure;

                // This NewInputParameter overload takes only a name and a value, so the SQL type
                // is whatever AbstractDao derives from the Int32 value.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveCatPlatillo", iCveCatPlatillo));

                query = "usp_Pca_SearchIngredientesByMinDesAndRegAliAndTiemAliAndPlat   @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString() + ", @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion.ToString() + ", @p_iCveCatPlatillo = " + iCveCatPlatillo.ToString();
                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleDto> ListOut = new List<Pca_MinutaDesarrollada_DetalleDto>();
                while (dr.Read())
                {
                    Pca_MinutaDesarrollada_DetalleDto DtoOut = new Pca_MinutaDesarrollada_DetalleDto()
                    {
                        iCveIngrediente = !DBNull.Value.Equals((dr)["CveIngrediente"]) ? Convert.ToInt32((dr)["CveIngrediente"]) : (Int32?)null,
                          
                        Pca_IngredienteDto =new Pca_IngredienteDto()  
                        {
                           cDescripcion=Convert.ToString((dr)["IngredienteOriginal"])
                        },
                        Pca_CatIngredienteSustitucionDto=new Pca_CatIngredienteSustitucionDto()    
                        {
                           iCveCatGrupoSustitucion=Convert.ToInt32((dr)["CveCatGrupoSustitucion"]), 
                           cDescripcion=Convert.ToString((dr)["IngredienteSustituido"])
                        }   
                    };
                    ListOut.Add(DtoOut);
                 
                }
                dr.Close();
                return ListOut;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - SEARCH_INGREDIENTES_FOR_MINUTA_REGIMEN_TIEMPO_PLATILLO : " + query + " | Error: " + sqlException.Message);
                // Only the database message is kept; the procedure call text goes to the log but
                // not into the thrown exception.
                throw new Exception(sqlException.Message);
            }
        }

        /// <summary>
        /// Runs the substitution procedure with eight integer keys, covering a range of minutas
        /// from the initial to the final key, and returns the flag it reports. tipoSustitucion is
        /// passed through unchanged; its meaning is decided by the procedure.
        /// </summary>
        public Boolean UPDATE_MINUTA_DESARROLLADA_DETELLE_INGREDIENTE_SUSTITUCION(Int32 tipoSustitucion, Int32 iCveMinutaDesarrolladaInicial, Int32 iCveMinutaDesarrolladaFinal,
              Int32 iCveCatRegimenAlimenticio, Int32 iCveHorarioAlimentacion, Int32 iCveCatPlatillo, Int32 iCveIngrediente, Int32 iCveCatIngredienteSustitucion)
        {
            string query = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_UPDATE_INGREDIENTES_SUSTITUCION);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoSustitucion", tipoSustitucion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMinutaDesarrollada_Inicio", iCveMinutaDesarrolladaInicial));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMinutaDesarrollada_Final", iCveMinutaDesarrolladaFinal));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveCatPlatillo", iCveCatPlatillo));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveIngrediente_Original", iCveIngrediente));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveIngrediente_Sustituido", iCveCatIngredienteSustitucion));

                // Log text only; the command uses the parameters added above, not this string.
                query = "usp_Pca_GeneraSustitucionIngredientes @p_iTipoSustitucion = " + tipoSustitucion.ToString() +
                         "@p_iCveMinutaDesarrollada_Inicio = " + iCveMinutaDesarrolladaInicial.ToString() +
                        "@p_iCveMinutaDesarrollada_Final = " + iCveMinutaDesarrolladaFinal.ToString() +
                        "@p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio.ToString() +
                        "@p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion.ToString() +
                        "@p_iCveCatPlatillo = " + iCveCatPlatillo.ToString() +
                        "@p_iCveIngrediente_Original = " + iCveIngrediente.ToString() +
                        "@p_iCveIngrediente_Sustituido = " + iCveCatIngredienteSustitucion.ToString();

                // The result is read through a data reader rather than ExecuteNonQuery because the
                // procedure reports success as a result row.
                SqlDataReader dr = cmd.ExecuteReader();
                Boolean isOk = false;

                // Every row overwrites isOk, so only the first column of the last row counts. With
                // no rows the result stays false. A value of 1 converts to true and 0 to false; a
                // DBNull value makes Convert.ToBoolean throw InvalidCastException.
                while (dr.Read())
                {
                    isOk = Convert.ToBoolean(dr[0]);
                }
                dr.Close();
                return isOk;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - UPDATE_MINUTA_DESARROLLADA_DETELLE_INGREDIENTE_SUSTITUCION : " + query + " | Error: " + sqlException.Message);
                throw new Exception(sqlException.Message);
            }
        }


        #endregion

        /// <summary>
        /// Reads the original minuta detail rows for a report. tipoConsulta selects the query mode
        /// inside the procedure. The application date and the ration-summary key are nullable and
        /// are passed to the parameters as given.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleExtendedDto> READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_ORIGINAL(Int32 tipoConsulta, Nullable<DateTime> dFechaAplicacion, Nullable<Int32> iCveConcentradoRaciones)
        {
            string query = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_MINUTAS_ORIGINALES_DETALLE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoConsulta", tipoConsulta));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaAplicacion", dFechaAplicacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));

                // A null nullable value concatenates as an empty string, so with no date and a
                // summary key of 5 the log shows @p_dFechaAplicacion = followed directly by ,
                // @p_iCveConcentradoRaciones = 5.
                query = "usp_Pca_ReadMinutasRdsDetalle @p_iTipoConsulta = " + tipoConsulta.ToString() +
                         ", @p_dFechaAplicacion = " + dFechaAplicacion +
                        ", @p_iCveConcentradoRaciones = " + iCveConcentradoRaciones;

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleExtendedDto> ListOut = new List<Pca_MinutaDesarrollada_DetalleExtendedDto>();
                while (dr.Read())
                {
                    // Key columns are checked for DBNull and become null. Name and text columns go
                    // through Convert.ToString, which yields an empty string for DBNull.
                    // CveMinutaDesarrollada and TotalIngrediente are converted without a check, so
                    // a null in either throws InvalidCastException. The regime and meal-time keys
                    // are narrowed to Int16, so a value outside -32768 to 32767 throws
                    // OverflowException.
                    Pca_MinutaDesarrollada_DetalleExtendedDto DtoOut = new Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iCveMinutaDesarrollada = Convert.ToInt32((dr)["CveMinutaDesarrollada"]),
                        Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto()
                        {
                            iNumeroMinuta = !DBNull.Value.Equals((dr)["NumeroMinuta"]) ? Convert.ToInt32((dr)["NumeroMinuta"]) : (Int32?)null,
                            dFechaElaboracion = !DBNull.Value.Equals((dr)["FechaElaboracion"]) ? Convert.ToDateTime((dr)["FechaElaboracion"]) : (DateTime?)null,
                            dFechaAplicacion = !DBNull.Value.Equals((dr)["FechaAplicacion"]) ? Convert.ToDateTime((dr)["FechaAplicacion"]) : (DateTime?)null,
                            bFrutaAsignada = !DBNull.Value.Equals((dr)["EstadoFrutaAsignada"]) ? Convert.ToBoolean((dr)["EstadoFrutaAsignada"]) : (Boolean?)null
                        },
                        iCveCatRegimenAlimenticio = !DBNull.Value.Equals((dr)["CveRegimenAlimenticio"]) ? Convert.ToInt16((dr)["CveRegimenAlimenticio"]) : (Int16?)null,
                        Pca_CatRegimenAlimenticioDto = new Pca_CatRegimenAlimenticioDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombreRegimenAlimenticio"])
                        },
                        iCveCatPlatillo = !DBNull.Value.Equals((dr)["CvePlatillo"]) ? Convert.ToInt32((dr)["CvePlatillo"]) : (Int32?)null,
                        Pca_CatPlatilloDto = new Pca_CatPlatilloDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombrePlatillo"])
                        },
                        iCveIngrediente = !DBNull.Value.Equals((dr)["CveIngrediente"]) ? Convert.ToInt32((dr)["CveIngrediente"]) : (Int32?)null,
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        { 
                            cDescripcion = Convert.ToString((dr)["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto() { cAbreviacionSingular = Convert.ToString((dr)["UnidadMedida"]) },
                            cClaveCBA= Convert.ToString((dr)["ClaveCBA"])
                        },
                        iCveCatIngredienteSustitucion = !DBNull.Value.Equals((dr)["CveCatIngredienteSustitucion"]) ? Convert.ToInt32((dr)["CveCatIngredienteSustitucion"]) : (Int32?)null,
                        Pca_CatIngredienteSustitucionDto = new Pca_CatIngredienteSustitucionDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombreIngredienteSustituido"])
                        },
                        iCveCatTiempoAlimentacion = !DBNull.Value.Equals((dr)["CveCatTiempoAlimentacion"]) ? Convert.ToInt16((dr)["CveCatTiempoAlimentacion"]) : (Int16?)null,
                        Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombreTiempoAlimentacion"])
                        },
                        iAsistentes = !DBNull.Value.Equals((dr)["Asistentes"]) ? Convert.ToInt32((dr)["Asistentes"]) : (Int32?)null,
                        dTotalIngrediente = Convert.ToDecimal((dr)["TotalIngrediente"]),
                        cClasificacionReporteMinuta = Convert.ToString((dr)["ClasificacionReporte"]),
                        iCveHorarioAlimentacion = !DBNull.Value.Equals((dr)["HorarioAlimentacion"]) ? Convert.ToInt32((dr)["HorarioAlimentacion"]) : (Int32?)null,
                        cHoraProgramada = Convert.ToString((dr)["HoraProgramada"])
                    };

                    ListOut.Add(DtoOut);
                }
                // As in the other name-mapped readers, the reader is closed only after every row
                // has been read.
                dr.Close();
                return ListOut;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_MIN_DES : " + query + " | Error: " + sqlException.Message);
                // Rethrows as a plain Exception that carries only the database message, so
                // SqlException handlers in callers will not see it.
                throw new Exception(sqlException.Message);
            }
        }


        /// <summary>
        /// Same parameters and the same row mapping as
        /// READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_ORIGINAL, but reads the substituted minutas. A
        /// column rename in either report procedure has to be made in both mappings.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleExtendedDto> READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_SUSTITUIDA(Int32 tipoConsulta, Nullable<DateTime> dFechaAplicacion, Nullable<Int32> iCveConcentradoRaciones)
        {
            string query = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_MINUTAS_SUSTITUIDAS_DETALLE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoConsulta", tipoConsulta));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaAplicacion", dFechaAplicacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));

                // Log text only: null nullable values again show as empty text after the equals
                // sign.
                query = "usp_Pca_ReadMinutasSustituidasRdsDetalle @p_iTipoConsulta = " + tipoConsulta.ToString() +
                         ", @p_cFechaAplicacion = " + dFechaAplicacion +
                        ", @p_iCveConcentradoRaciones = " + iCveConcentradoRaciones;

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleExtendedDto> ListOut = new List<Pca_MinutaDesarrollada_DetalleExtendedDto>();
                while (dr.Read())
                {
                    // Field-for-field the same conversion as the original report: unchecked
                    // CveMinutaDesarrollada and TotalIngrediente must be non-null, and the regime
                    // and meal-time keys must fit in Int16.
                    Pca_MinutaDesarrollada_DetalleExtendedDto DtoOut = new Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iCveMinutaDesarrollada = Convert.ToInt32((dr)["CveMinutaDesarrollada"]),
                        Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto()
                        {
                            iNumeroMinuta = !DBNull.Value.Equals((dr)["NumeroMinuta"]) ? Convert.ToInt32((dr)["NumeroMinuta"]) : (Int32?)null,
                            dFechaElaboracion = !DBNull.Value.Equals((dr)["FechaElaboracion"]) ? Convert.ToDateTime((dr)["FechaElaboracion"]) : (DateTime?)null,
                            dFechaAplicacion = !DBNull.Value.Equals((dr)["FechaAplicacion"]) ? Convert.ToDateTime((dr)["FechaAplicacion"]) : (DateTime?)null,
                            bFrutaAsignada = !DBNull.Value.Equals((dr)["EstadoFrutaAsignada"]) ? Convert.ToBoolean((dr)["EstadoFrutaAsignada"]) : (Boolean?)null
                        },
                        iCveCatRegimenAlimenticio = !DBNull.Value.Equals((dr)["CveRegimenAlimenticio"]) ? Convert.ToInt16((dr)["CveRegimenAlimenticio"]) : (Int16?)null,
                        Pca_CatRegimenAlimenticioDto = new Pca_CatRegimenAlimenticioDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombreRegimenAlimenticio"])
                        },
                        iCveCatPlatillo = !DBNull.Value.Equals((dr)["CvePlatillo"]) ? Convert.ToInt32((dr)["CvePlatillo"]) : (Int32?)null,
                        Pca_CatPlatilloDto = new Pca_CatPlatilloDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombrePlatillo"])
                        },
                        iCveIngrediente = !DBNull.Value.Equals((dr)["CveIngrediente"]) ? Convert.ToInt32((dr)["CveIngrediente"]) : (Int32?)null,
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto() { cAbreviacionSingular = Convert.ToString((dr)["UnidadMedida"]) },
                            cClaveCBA = Convert.ToString((dr)["ClaveCBA"])
                        },
                        iCveCatIngredienteSustitucion = !DBNull.Value.Equals((dr)["CveCatIngredienteSustitucion"]) ? Convert.ToInt32((dr)["CveCatIngredienteSustitucion"]) : (Int32?)null,
                        Pca_CatIngredienteSustitucionDto = new Pca_CatIngredienteSustitucionDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombreIngredienteSustituido"])
                        },
                        iCveCatTiempoAlimentacion = !DBNull.Value.Equals((dr)["CveCatTiempoAlimentacion"]) ? Convert.ToInt16((dr)["CveCatTiempoAlimentacion"]) : (Int16?)null,
                        Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto()
                        {
                            cDescripcion = Convert.ToString((dr)["NombreTiempoAlimentacion"])
                        },
                        iAsistentes = !DBNull.Value.Equals((dr)["Asistentes"]) ? Convert.ToInt32((dr)["Asistentes"]) : (Int32?)null,
                        dTotalIngrediente = Convert.ToDecimal((dr)["TotalIngrediente"]),
                        cClasificacionReporteMinuta = Convert.ToString((dr)["ClasificacionReporte"]),
                        iCveHorarioAlimentacion = !DBNull.Value.Equals((dr)["HorarioAlimentacion"]) ? Convert.ToInt32((dr)["HorarioAlimentacion"]) : (Int32?)null,
                        cHoraProgramada = Convert.ToString((dr)["HoraProgramada"])
                    };

                    ListOut.Add(DtoOut);
                }
                dr.Close();
                return ListOut;
            }
            catch (SqlException sqlException)
            {
                // The log prefix names another DAO and method, so entries from this method are
                // logged under that label.
                CommonLogger.EscribeLog("MinutaRdsSustituidaDao - SEARCH_MINUTA_SUSTITUIDA_RDS_DETALLE_BY_FECHA_APLICACION : " + query + " | Error: " + sqlException.Message);
                throw new Exception(sqlException.Message);
            }
        }
    }
}
