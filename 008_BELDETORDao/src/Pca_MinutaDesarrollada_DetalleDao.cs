/*
 * Reads and writes developed-menu detail rows through stored procedures, using a connection and
 * transaction that are handed to the AbstractDao base at construction. Every public method follows
 * the same path: it gets a command from GetNewCommand, marks it as a stored procedure, adds input
 * parameters, and builds a text signature of the call in firma. It then executes the command and
 * maps each result row into a DTO. Some readers map columns by position and others by column name,
 * so the shape of each procedure's result set is part of the contract. A SqlException is logged
 * with the signature and then either rethrown unchanged or wrapped in a plain Exception, depending
 * on the method; other exceptions pass through without being logged.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Framework.Base.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto.Placa;
using static BELDETOR.Framework.Base.Data.AbstractDao;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Keeps no instance state of its own beyond procedure-name constants; each method builds, runs
    /// and discards its own command.
    /// </summary>
    public class Pca_MinutaDesarrollada_DetalleDao : AbstractDao
    {

        /// <summary>
        /// Both arguments go straight to the AbstractDao base, and every command below is obtained
        /// through that base's GetNewCommand.
        /// </summary>
        public Pca_MinutaDesarrollada_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// The procedure names are the only link to the database. The update and preview methods
        /// also repeat their names as literals inside firma, so renaming a procedure means changing
        /// both places.
        /// </summary>
        private const string SP_SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC = "usp_ReadSyncPca_MinutaDesarrollada_Detalle";
        private const string SP_UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC = "usp_UpdateSyncPca_MinutaDesarrollada_Detalle";
        private const string SP_SEARCH_PREVIEW_MENU_MODIFICADO = "usp_Pca_ReadPlatilloIntercambioTA";

        /// <summary>
        /// Obtiene la Pca_MinutaDesarrollada_Detalle para realizar sincronizacion.
        /// </summary>
        /// <returns>Listado con todas la Pca_MinutaDesarrollada_Detalle.</returns>
        public List<Pca_MinutaDesarrollada_DetalleDto> SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC()
        {
            // firma starts empty, so a SqlException raised before it is assigned is logged with no
            // signature.
            string firma = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // This procedure takes no parameters, so the signature is just its name.
                firma = SP_SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC;
                int cont = 0;

                // The reader must be the only one open on the connection while rows are read; it
                // is closed below before the list is returned.
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                List<Pca_MinutaDesarrollada_DetalleDto> Pca_MinutaDesarrollada_DetalleDto = new List<Pca_MinutaDesarrollada_DetalleDto>();
                while (sqlDataReader.Read())
                {
                    // pos restarts at 0 for each row, and each pos++ reads the current index
                    // before advancing it. The 19 assignments below therefore consume columns 0 to
                    // 18 in order, and inserting or reordering a column in the procedure shifts
                    // every later field.
                    int pos = 0;
                    Pca_MinutaDesarrollada_DetalleDto dto = new Pca_MinutaDesarrollada_DetalleDto();
                    // Column 0 is the detail key; UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC
                    // sends it back, together with the four location strings read next, to
                    // identify the row.
                    dto.iCveMinutaDesarrollada_Detalle = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    dto.CveNumeroUnidad = DBNullToNotNull.GetString(sqlDataReader, pos++);              // NumeroUnidad con el que se capturo la Pca_MinutaDesarrollada_Detalle
                    dto.CveDelegacion = DBNullToNotNull.GetString(sqlDataReader, pos++);                    // Estado con el que se capturo la Pca_MinutaDesarrollada_Detalle
                    dto.CveEsquema = DBNullToNotNull.GetString(sqlDataReader, pos++);
                    dto.CveLocalidad = DBNullToNotNull.GetString(sqlDataReader, pos++);
                    dto.iCveMinutaDesarrollada = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    dto.iCveMenuPlatilloDesarrollado = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    dto.iCveIngrediente = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    dto.iCveCatIngredienteSustitucion = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    // Indexes 9 and 12 are read with GetSmallInt rather than GetInt, so those two
                    // columns must stay of the type that helper expects.
                    dto.iCveCatRegimenAlimenticio = DBNullToNotNull.GetSmallInt(sqlDataReader, pos++);
                    dto.iCveCatPlatillo = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    dto.iCveHorarioAlimentacion = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    dto.iCveCatTiempoAlimentacion = DBNullToNotNull.GetSmallInt(sqlDataReader, pos++);
                    dto.iCveMenu = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    // Indexes 14 and 15 hold the original and substituted ingredient quantities as
                    // decimals.
                    dto.dCantidadIngredienteOriginal = DBNullToNotNull.GetDecimal(sqlDataReader, pos++);
                    dto.dCantidadIngredienteSustituido = DBNullToNotNull.GetDecimal(sqlDataReader, pos++);
                    dto.iAsistentes = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    dto.cHoraProgramada = DBNullToNotNull.GetString(sqlDataReader, pos++);
                    dto.cClasificacionReporteMinuta = DBNullToNotNull.GetString(sqlDataReader, pos++);

                    Pca_MinutaDesarrollada_DetalleDto.Add(dto);
                    cont++;
                }
                // Closing the reader on the success path frees the connection for the next command
                // on it.
                sqlDataReader.Close();
                return Pca_MinutaDesarrollada_DetalleDto;
            }
            catch (SqlException sqle)
            {
                // Logs the signature with the database message, then rethrows the same
                // SqlException object to the caller.
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC : " + firma + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Actualiza la Pca_MinutaDesarrollada_Detalle sincronizada.
        /// </summary>
        /// <returns>true si se ejecuto la actualizacion.</returns>
        public bool UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC(Pca_MinutaDesarrollada_DetalleDto dto)
        {
            string firma = "";
            try
            {
                // Only the key and the four location fields of dto are sent; every other field of
                // the DTO is ignored by this update.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada_Detalle", SqlDbType.Int, dto.iCveMinutaDesarrollada_Detalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));
                // The signature calls ToString on the four string fields, so each of them must be
                // non-null or a NullReferenceException is thrown before the command runs, and it
                // is not logged here.
                firma = "usp_UpdateSyncPca_MinutaDesarrollada_Detalle " + " @p_iCveMinutaDesarrollada_Detalle = " + dto.iCveMinutaDesarrollada_Detalle.ToString() +
                                                          " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() +
                                                          " @p_CveDelegacion = " + dto.CveDelegacion.ToString() +
                                                          " @p_CveEsquema = " + dto.CveEsquema.ToString() +
                                                          " @p_CveLocalidad = " + dto.CveLocalidad.ToString();
                bool resultado = false;
                // The affected-row count is not inspected, so an update that matches zero rows
                // still returns true; the only failure signal is an exception.
                int filas = sqlCommand.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC : " + firma + " | Error: " + sqle.Message);
                // Callers receive a plain Exception whose message repeats the logged text; the
                // SqlException is not attached as an inner exception, so catch blocks for
                // SqlException will not see it.
                throw new Exception("Pca_MinutaDesarrollada_DetalleDao - UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC : " + firma + " | Error: " + sqle.Message);
            }
        }

        /// <summary>
        /// consulta los platillos del menú detalle 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<Pca_MinutaDesarrollada_DetalleDto> SEARCH_PREVIEW_MENU_MODIFICADO(Pca_MinutaDesarrollada_DetalleDto dto)
        {
            string firma = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PREVIEW_MENU_MODIFICADO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The initial minuta comes from the nested Pca_MinutaDesarrolladaDto and the final
                // one from dto itself, so the caller must fill both, together with the nested
                // object. All three values are sent as VarChar even though the DTO holds them as
                // numbers.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMinutaInicial", SqlDbType.VarChar, dto.Pca_MinutaDesarrolladaDto.iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMinutalFinal", SqlDbType.VarChar, dto.iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iRegimenAlimenticio", SqlDbType.VarChar, dto.iCveCatRegimenAlimenticio));
                // A null regimen is written as the text null in the signature, because ToString on
                // the nullable would otherwise give an empty string and the log would be
                // ambiguous.
                firma = "usp_Pca_ReadPlatilloIntercambioTA @p_iMinutaInicial = " + dto.Pca_MinutaDesarrolladaDto.iCveMinutaDesarrollada.ToString() +
                                                         ", @p_iMinutalFinal = " + dto.iCveMinutaDesarrollada.ToString() +
                                                         ", @p_iRegimenAlimenticio = " +
                                                             ((dto.iCveCatRegimenAlimenticio == null) ? "null" : dto.iCveCatRegimenAlimenticio.ToString());
                List<Pca_MinutaDesarrollada_DetalleDto> resultado = new List<Pca_MinutaDesarrollada_DetalleDto>();
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                Pca_MinutaDesarrollada_DetalleDto oDto;
                while (sqlDataReader.Read())
                {
                    // Positional mapping again: the eight assignments below consume columns 0 to
                    // 7, and the column order of the procedure must match.
                    int pos = 0;
                    // The nested DTOs written to below are not created here, so this mapping
                    // relies on the DTO constructor to provide them; otherwise the first
                    // assignment throws.
                    oDto = new Pca_MinutaDesarrollada_DetalleDto();
                    // Column 0 is stored in iNumeroMinuta of the nested minuta DTO, although it
                    // holds a count of modified minutas rather than a minuta number.
                    oDto.Pca_MinutaDesarrolladaDto.iNumeroMinuta = DBNullToNotNull.GetInt(sqlDataReader, pos++); //total minutas modificadas para un mismo menu(tiempo) por platillo
                    // Regimen and meal-time keys are read with GetInt16 here, while the sync
                    // reader uses GetSmallInt for the same fields.
                    oDto.iCveCatRegimenAlimenticio = DBNullToNotNull.GetInt16(sqlDataReader, pos++);
                    oDto.Pca_CatRegimenAlimenticioDto.cDescripcion = DBNullToNotNull.GetString(sqlDataReader, pos++);
                    oDto.iCveCatTiempoAlimentacion = DBNullToNotNull.GetInt16(sqlDataReader, pos++);
                    oDto.Pca_CatTiempoAlimentacionDto.cDescripcion = DBNullToNotNull.GetString(sqlDataReader, pos++);
                    oDto.iCveCatPlatillo = DBNullToNotNull.GetInt(sqlDataReader, pos++);
                    oDto.Pca_CatPlatilloDto.cDescripcion = DBNullToNotNull.GetString(sqlDataReader, pos++);
                    // The last column carries kilocalories and is placed on the nested ingredient
                    // DTO, not on the detail itself.
                    oDto.Pca_IngredienteDto.dKilocalorias = DBNullToNotNull.GetDecimal(sqlDataReader, pos++);
                    resultado.Add(oDto);
                }
                sqlDataReader.Close();
                return resultado;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_PREVIEW_MENU_MODIFICADO : " + firma + " | Error: " + sqle.Message);
                // The SqlException is logged and then rethrown unchanged, unlike the update
                // method, which wraps it.
                throw sqle; ;
            }
        }

        #region SERVICIOS INGREDIENTES SUSTITUCION

        /// <summary>
        /// Procedure that lists the original ingredients of one dish, with their substitutes, for a
        /// given minuta and feeding schedule.
        /// </summary>
        private const string SP_SEARCH_MIN_DES_DET_INGREDIENTES_SUSTITUCION = "usp_Pca_SearchIngredientesByMinDesAndRegAliAndTiemAliAndPlat";

        /// <summary>
        /// Returns one DTO per procedure row, with only the ingredient key, the original ingredient
        /// name and the substitution group and name filled; the other fields keep their defaults.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDto> SEARCH_MINUTA_DESARROLLADA_DETALLE_INGREDIENTES_SUSTITUCION(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion, int iCveCatPlatillo)
        {
            string firma = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MIN_DES_DET_INGREDIENTES_SUSTITUCION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // These parameters use the NewInputParameter overload without an explicit
                // SqlDbType, unlike the sync and preview methods.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", iCveCatPlatillo));
                // The signature uses the raw int values; unlike the calls that follow, no null
                // handling is needed because all three arguments are non-nullable.
                firma = "usp_Pca_SearchIngredientesByMinDesAndRegAliAndTiemAliAndPlat " +
                        "  @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada +
                        ", @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion +
                        ", @p_iCveCatPlatillo = " + iCveCatPlatillo;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleDto> resultado = new List<Pca_MinutaDesarrollada_DetalleDto>();
                while (sqlDataReader.Read())
                {
                    // Columns are read by name, so reordering them in the procedure is harmless
                    // but renaming one breaks this mapping. A DBNull CveIngrediente becomes null.
                    // Convert.ToString turns a DBNull name into an empty string, while
                    // Convert.ToInt32 on a DBNull CveCatGrupoSustitucion throws
                    // InvalidCastException, which is not caught here.
                    Pca_MinutaDesarrollada_DetalleDto _detalleDto = new Pca_MinutaDesarrollada_DetalleDto()
                    {
                        iCveIngrediente = (DBNull.Value.Equals(sqlDataReader["CveIngrediente"])) ? null : (int?)Convert.ToInt32(sqlDataReader["CveIngrediente"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto() { cDescripcion = Convert.ToString(sqlDataReader["IngredienteOriginal"]) },
                        Pca_CatIngredienteSustitucionDto =
                        new Pca_CatIngredienteSustitucionDto()
                        {
                            iCveCatGrupoSustitucion = Convert.ToInt32(sqlDataReader["CveCatGrupoSustitucion"]),
                            cDescripcion = Convert.ToString(sqlDataReader["IngredienteSustituido"])
                        }
                    };
                    resultado.Add(_detalleDto);
                }
                sqlDataReader.Close();
                return resultado;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - SEARCH_INGREDIENTES_FOR_MINUTA_REGIMEN_TIEMPO_PLATILLO : " + firma + " | Error: " + sqle.Message);
                // Only the database message survives in the thrown Exception; the signature goes
                // to the log alone.
                throw new Exception(sqle.Message);
            }
        }

        #endregion

        #region UPDATE MINUTA DESARROLLADA DETALLE

        /// <summary>
        /// Procedure that applies an ingredient substitution across a range of minutas and reports
        /// success in its result set.
        /// </summary>
        private const string SP_UPDATE_INGREDIENTES_SUSTITUCION = "usp_Pca_GeneraSustitucionIngredientes";
        /// <summary>
        /// The six keys below select which details are changed: the minutas from the initial one to
        /// the final one, then the regimen, schedule and dish, and within them the original
        /// ingredient that is replaced by the substitute.
        /// </summary>
        public bool UPDATE_MINUTA_DESARROLLADA_DETELLE_INGREDIENTE_SUSTITUCION(
                                   int tipoSustitucion,
                                   int iCveMinutaDesarrolladaInicial, int iCveMinutaDesarrolladaFinal,
                                   int iCveCatRegimenAlimenticio, int iCveHorarioAlimentacion, int iCveCatPlatillo,
                                   int iCveIngrediente, int iCveCatIngredienteSustitucion)
        {
            string firma = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_INGREDIENTES_SUSTITUCION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // tipoSustitucion is passed through untouched; how each value changes the
                // substitution is decided inside the procedure.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoSustitucion", tipoSustitucion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada_Inicio", iCveMinutaDesarrolladaInicial));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada_Final", iCveMinutaDesarrolladaFinal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", iCveCatPlatillo));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIngrediente_Original", iCveIngrediente));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIngrediente_Sustituido", iCveCatIngredienteSustitucion));
                // The parts of this signature are joined with no separators between them, so each
                // value runs straight into the next parameter name in the log.
                firma = "usp_Pca_GeneraSustitucionIngredientes " +
                "@p_iTipoSustitucion = " + tipoSustitucion +
                "@p_iCveMinutaDesarrollada_Inicio = " + iCveMinutaDesarrolladaInicial +
                "@p_iCveMinutaDesarrollada_Final = " + iCveMinutaDesarrolladaFinal +
                "@p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio +
                "@p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion +
                "@p_iCveCatPlatillo = " + iCveCatPlatillo +
                "@p_iCveIngrediente_Original = " + iCveIngrediente +
                "@p_iCveIngrediente_Sustituido = " + iCveCatIngredienteSustitucion;
                // A reader is used instead of ExecuteNonQuery because the outcome comes back as a
                // result row rather than as an affected-row count.
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                bool resultado = false;
                // Each row overwrites resultado, so the result is column 0 of the last row. For
                // example, rows holding 1 and then 0 give false, and no rows at all leave it
                // false. Convert.ToBoolean maps any non-zero number to true.
                while (sqlDataReader.Read())
                {
                    resultado = Convert.ToBoolean(sqlDataReader[0]);
                }
                sqlDataReader.Close();
                return resultado;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - UPDATE_MINUTA_DESARROLLADA_DETELLE_INGREDIENTE_SUSTITUCION : " + firma + " | Error: " + sqle.Message);
                // The message of the SqlException is rethrown as a plain Exception; the signature
                // stays only in the log.
                throw new Exception(sqle.Message);
            }
        }
        #endregion

        #region READ MINUTA DESARROLLADA_DETALLE REPORTE DINAMICO

        /// <summary>
        /// Procedure that returns the detail rows of the original minutas for the dynamic report.
        /// </summary>
        private const string SP_SEARCH_MINUTAS_ORIGINALES_DETALLE = "usp_Pca_ReadMinutasRdsDetalle";
        /// <summary>
        /// tipoConsulta, together with either an application date or a ration-summary key, is
        /// forwarded to the procedure. Both filters are nullable, and which of them the procedure
        /// uses is decided there.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleExtendedDto> READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_ORIGINAL(int tipoConsulta, DateTime? dFechaAplicacion, int? iCveConcentradoRaciones)
        {
            string firma = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MINUTAS_ORIGINALES_DETALLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", tipoConsulta));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaAplicacion",  dFechaAplicacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));
                // Concatenating a null DateTime? or int? adds nothing, so a missing filter logs as
                // an empty value, for example "@p_dFechaAplicacion = , @p_iCveConcentradoRaciones
                // = 12".
                firma = "usp_Pca_ReadMinutasRdsDetalle "
                   + "@p_iTipoConsulta = " + tipoConsulta
                   + ", @p_dFechaAplicacion = " + dFechaAplicacion
                   + ", @p_iCveConcentradoRaciones = " + iCveConcentradoRaciones ?? "";

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleExtendedDto> resultado = new List<Pca_MinutaDesarrollada_DetalleExtendedDto>();
                while (sqlDataReader.Read())
                {
                    // Columns are read by name. Each nullable key is tested against DBNull before
                    // conversion, and text columns become empty strings on DBNull through
                    // Convert.ToString. CveMinutaDesarrollada and TotalIngrediente are converted
                    // without that test, so a DBNull in either throws InvalidCastException, which
                    // is not caught here. A new DTO is built for every nested catalog object, even
                    // when its key is null.
                    Pca_MinutaDesarrollada_DetalleExtendedDto _detalleDto = new Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iCveMinutaDesarrollada = Convert.ToInt32(sqlDataReader["CveMinutaDesarrollada"]),
                        Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto()
                        {
                            iNumeroMinuta = (DBNull.Value.Equals(sqlDataReader["NumeroMinuta"])) ? null : (int?)Convert.ToInt32(sqlDataReader["NumeroMinuta"]),
                            dFechaElaboracion = (DBNull.Value.Equals(sqlDataReader["FechaElaboracion"])) ? null : (DateTime?)Convert.ToDateTime(sqlDataReader["FechaElaboracion"]),
                            dFechaAplicacion = (DBNull.Value.Equals(sqlDataReader["FechaAplicacion"])) ? null : (DateTime?)Convert.ToDateTime(sqlDataReader["FechaAplicacion"]),
                            bFrutaAsignada = (DBNull.Value.Equals(sqlDataReader["EstadoFrutaAsignada"])) ? null : (bool?)Convert.ToBoolean(sqlDataReader["EstadoFrutaAsignada"])
                        },
                        iCveCatRegimenAlimenticio = (DBNull.Value.Equals(sqlDataReader["CveRegimenAlimenticio"])) ? null : (short?)Convert.ToInt16(sqlDataReader["CveRegimenAlimenticio"]),
                        Pca_CatRegimenAlimenticioDto = new Pca_CatRegimenAlimenticioDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreRegimenAlimenticio"])
                        },
                        iCveCatPlatillo = (DBNull.Value.Equals(sqlDataReader["CvePlatillo"])) ? null : (int?)Convert.ToInt32(sqlDataReader["CvePlatillo"]),
                        Pca_CatPlatilloDto = new Pca_CatPlatilloDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombrePlatillo"])
                        },
                        iCveIngrediente = (DBNull.Value.Equals(sqlDataReader["CveIngrediente"])) ? null : (int?)Convert.ToInt32(sqlDataReader["CveIngrediente"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto() { cAbreviacionSingular = Convert.ToString(sqlDataReader["UnidadMedida"]) },
                            cClaveCBA = Convert.ToString(sqlDataReader["ClaveCBA"])
                        },
                        iCveCatIngredienteSustitucion = (DBNull.Value.Equals(sqlDataReader["CveCatIngredienteSustitucion"])) ? null : (int?)Convert.ToInt32(sqlDataReader["CveCatIngredienteSustitucion"]),
                        Pca_CatIngredienteSustitucionDto = new Pca_CatIngredienteSustitucionDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreIngredienteSustituido"])
                        },
                        iCveCatTiempoAlimentacion = (DBNull.Value.Equals(sqlDataReader["CveCatTiempoAlimentacion"])) ? null : (short?)Convert.ToInt16(sqlDataReader["CveCatTiempoAlimentacion"]),
                        Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreTiempoAlimentacion"])
                        },
                        iAsistentes = (DBNull.Value.Equals(sqlDataReader["Asistentes"])) ? null : (int?)Convert.ToInt32(sqlDataReader["Asistentes"]),
                        dTotalIngrediente = Convert.ToDecimal(sqlDataReader["TotalIngrediente"]),
                        cClasificacionReporteMinuta = Convert.ToString(sqlDataReader["ClasificacionReporte"]),
                        iCveHorarioAlimentacion = (DBNull.Value.Equals(sqlDataReader["HorarioAlimentacion"])) ? null: (int?)Convert.ToInt32(sqlDataReader["HorarioAlimentacion"]),
                        cHoraProgramada = Convert.ToString(sqlDataReader["HoraProgramada"])
                    };
                    // Rows are appended in the order the procedure returns them, and no grouping
                    // or de-duplication happens here.
                    resultado.Add(_detalleDto);
                }
                sqlDataReader.Close();
                return resultado;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrollada_DetalleDao - READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_MIN_DES : " + firma + " | Error: " + sqle.Message);
                // Logged, then rethrown as a plain Exception that carries only the database
                // message.
                throw new Exception(sqle.Message);
            }
        }
        #endregion

        #region READ MINUTA DESARROLLADA_DETALLE REPORTE DINAMICO

        /// <summary>
        /// Procedure for the substituted version of the same report; its result set must carry the
        /// same column names as the original-minutas procedure.
        /// </summary>
        private const string SP_SEARCH_MINUTAS_SUSTITUIDAS_DETALLE = "usp_Pca_ReadMinutasSustituidasRdsDetalle";
        /// <summary>
        /// Takes the same filters as READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_ORIGINAL and differs
        /// from it only in the procedure it calls and in its log text.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleExtendedDto> READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_SUSTITUIDA(int tipoConsulta, DateTime? dFechaAplicacion, int? iCveConcentradoRaciones)
        {
            string firma = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MINUTAS_SUSTITUIDAS_DETALLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", tipoConsulta));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaAplicacion", dFechaAplicacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));
                // As in the original report, a null filter adds nothing to the signature.
                firma = "usp_Pca_ReadMinutasSustituidasRdsDetalle "
                   + "@p_iTipoConsulta = " + tipoConsulta
                   + ", @p_cFechaAplicacion = " + dFechaAplicacion
                   + ", @p_iCveConcentradoRaciones = " + iCveConcentradoRaciones ?? "";

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<Pca_MinutaDesarrollada_DetalleExtendedDto> resultado = new List<Pca_MinutaDesarrollada_DetalleExtendedDto>();
                while (sqlDataReader.Read())
                {
                    // This mapping is field-for-field identical to the one in
                    // READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_ORIGINAL, so a column added to or
                    // renamed in either report has to be changed in both methods to keep the two
                    // lists comparable.
                    Pca_MinutaDesarrollada_DetalleExtendedDto _detalleDto = new Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iCveMinutaDesarrollada = Convert.ToInt32(sqlDataReader["CveMinutaDesarrollada"]),
                        Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto()
                        {
                            iNumeroMinuta = (DBNull.Value.Equals(sqlDataReader["NumeroMinuta"])) ? null : (int?)Convert.ToInt32(sqlDataReader["NumeroMinuta"]),
                            dFechaElaboracion = (DBNull.Value.Equals(sqlDataReader["FechaElaboracion"])) ? null : (DateTime?)Convert.ToDateTime(sqlDataReader["FechaElaboracion"]),
                            dFechaAplicacion = (DBNull.Value.Equals(sqlDataReader["FechaAplicacion"])) ? null : (DateTime?)Convert.ToDateTime(sqlDataReader["FechaAplicacion"]),
                            bFrutaAsignada = (DBNull.Value.Equals(sqlDataReader["EstadoFrutaAsignada"])) ? null : (bool?)Convert.ToBoolean(sqlDataReader["EstadoFrutaAsignada"])
                        },
                        iCveCatRegimenAlimenticio = (DBNull.Value.Equals(sqlDataReader["CveRegimenAlimenticio"])) ? null : (short?)Convert.ToInt16(sqlDataReader["CveRegimenAlimenticio"]),
                        Pca_CatRegimenAlimenticioDto = new Pca_CatRegimenAlimenticioDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreRegimenAlimenticio"])
                        },
                        iCveCatPlatillo = (DBNull.Value.Equals(sqlDataReader["CvePlatillo"])) ? null : (int?)Convert.ToInt32(sqlDataReader["CvePlatillo"]),
                        Pca_CatPlatilloDto = new Pca_CatPlatilloDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombrePlatillo"])
                        },
                        iCveIngrediente = (DBNull.Value.Equals(sqlDataReader["CveIngrediente"])) ? null : (int?)Convert.ToInt32(sqlDataReader["CveIngrediente"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto() { cAbreviacionSingular = Convert.ToString(sqlDataReader["UnidadMedida"]) },
                            cClaveCBA = Convert.ToString(sqlDataReader["ClaveCBA"])
                        },
                        iCveCatIngredienteSustitucion = (DBNull.Value.Equals(sqlDataReader["CveCatIngredienteSustitucion"])) ? null : (int?)Convert.ToInt32(sqlDataReader["CveCatIngredienteSustitucion"]),
                        Pca_CatIngredienteSustitucionDto = new Pca_CatIngredienteSustitucionDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreIngredienteSustituido"])
                        },
                        iCveCatTiempoAlimentacion = (DBNull.Value.Equals(sqlDataReader["CveCatTiempoAlimentacion"])) ? null : (short?)Convert.ToInt16(sqlDataReader["CveCatTiempoAlimentacion"]),
                        Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto()
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreTiempoAlimentacion"])
                        },
                        iAsistentes = (DBNull.Value.Equals(sqlDataReader["Asistentes"])) ? null : (int?)Convert.ToInt32(sqlDataReader["Asistentes"]),
                        dTotalIngrediente = Convert.ToDecimal(sqlDataReader["TotalIngrediente"]),
                        cClasificacionReporteMinuta = Convert.ToString(sqlDataReader["ClasificacionReporte"]),
                        iCveHorarioAlimentacion = (DBNull.Value.Equals(sqlDataReader["HorarioAlimentacion"])) ? null : (int?)Convert.ToInt32(sqlDataReader["HorarioAlimentacion"]),
                        cHoraProgramada = Convert.ToString(sqlDataReader["HoraProgramada"])
                    };
                    // Each row becomes one extended DTO, in procedure order.
                    resultado.Add(_detalleDto);
                }
                sqlDataReader.Close();
                return resultado;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("MinutaRdsSustituidaDao - SEARCH_MINUTA_SUSTITUIDA_RDS_DETALLE_BY_FECHA_APLICACION : " + firma + " | Error: " + sqle.Message);
                // As in the original report, only the database message is kept in the thrown
                // Exception.
                throw new Exception(sqle.Message);
            }
        }
        #endregion
    }
}
