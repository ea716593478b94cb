/*
 * Data access for ingredient substitution in developed menus, built on five stored procedures that
 * run through the connection and transaction given to the constructor. Four lookups narrow step by
 * step: meal times for a menu and diet, dishes for a meal time, ingredients for a dish, and
 * substitute candidates for one ingredient. The keys each lookup returns match, by field name, the
 * parameters the next one reads: horario, then platillo, then ingrediente, then ingrediente de
 * sustitución. The final write call applies one substitution over a range of menus. Every method
 * builds a parameterized command, keeps a readable copy of the call for the log, maps rows to
 * DTOs, closes the reader, and logs then rethrows any SqlException.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.Placa
{
    /// <summary>
    /// Works inside the connection and transaction passed to AbstractDao. The shown code never
    /// opens, commits or closes them, so the caller controls the unit of work.
    /// </summary>
    public class SustitucionIngredientesDao : AbstractDao
    {
        #region "Constantes"
        /// <summary>
        /// These are stored procedure names. The log strings in each method repeat them literally,
        /// so renaming a procedure means editing both places.
        /// </summary>
        private const string SP_SEARCH_TIEMPOS_ALIMENTACION_IN_MINUTA_RDS = "usp_Pca_SearchTiemposAlimentacionRegAndMinDes";
        private const string SP_SEARCH_PLATILLOS_FOR_MINUTA_REGIMEN_TIEMPO = "usp_Pca_SearchPlatillosByMinDesAndRegAliAndTiemAli";
        private const string SP_SEARCH_INGREDIENTES_FOR_MINUTA_REGIMEN_TIEMPO_PLATILLO = "usp_Pca_SearchIngredientesByMinDesAndRegAliAndTiemAliAndPlat";
        private const string SP_SEARCH_INGREDIENTES_SUSTITUCION_FOR_GRUPO_SUSTITUCION = "usp_Pca_SearchCatIngredientesSustitucionByGrupoSustitucion";
        private const string SP_SET_SUSTITUCION_INGREDIENTES = "usp_Pca_GeneraSustitucionIngredientes";
        #endregion
        #region Constructor
        /// <summary>
        /// Passes the caller's connection and transaction straight to the base class. Nothing else
        /// is initialized.
        /// </summary>
        public SustitucionIngredientesDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion
        #region "Metodos"
        /// <summary>
        /// Obtiene el listado de los tiempos de alimentación de una minuta
        /// </summary>        
        /// <param name="dto"></param>        
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> SEARCH_TIEMPOS_ALIMENTACION_BY_MINUTA_REGIMEN(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // This is declared outside the try so the catch can log it. If the exception happens
            // before the text is built, the log shows an empty call.
            string sqlQuery = "";
            try
            {
                SqlCommand sqlComand = GetNewCommand(SP_SEARCH_TIEMPOS_ALIMENTACION_IN_MINUTA_RDS);
                sqlComand.CommandType = CommandType.StoredProcedure;
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", dto.iCveMinutaDesarrollada));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", dto.iCveCatRegimenAlimenticio));
                // This text is for the log only and is never executed. The values reach the server
                // through the parameters above. A null value concatenates as nothing after the
                // "=".
                sqlQuery = "usp_Pca_SearchTiemposAlimentacionRegAndMinDes   @p_iCveMinutaDesarrollada = " + dto.iCveMinutaDesarrollada + ", " + "@p_iCveCatRegimenAlimenticio = " + dto.iCveCatRegimenAlimenticio;

                SqlDataReader sqlResult;
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> result;
                // One open reader holds the connection. No other command can run on it until this
                // reader is closed, unless the connection allows multiple active result sets.
                sqlResult = sqlComand.ExecuteReader();
                result = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();
                tbl_Pca_MinutaDesarrollada_DetalleExtendedDto elemento;

                // Each row becomes one DTO. An empty result set yields an empty list, not null.
                while (sqlResult.Read())
                {
                    // Only the meal-time key and name are filled, and the other DTO fields keep
                    // their defaults. A DBNull key becomes null, so callers must handle a null
                    // iCveHorarioAlimentacion before passing it to the dish lookup.
                    elemento = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iCveHorarioAlimentacion = DBNull.Value.Equals(sqlResult["CveHorarioAlimentacion"]) ? (int?)null : Convert.ToInt32(sqlResult["CveHorarioAlimentacion"]),
                        cNombreTiempoAlimentacion = Convert.ToString(sqlResult["TiempoAlimentacion"])
                    };
                    result.Add(elemento);
                }
                // The reader is closed before returning, which frees the connection for the next
                // DAO call in the same transaction.
                sqlResult.Close();
                return result;
            }
            catch (SqlException sqlEx)
            {
                // Only SqlException is logged. Conversion errors from the row mapping, such as
                // InvalidCastException, propagate without a log entry.
                CommonLogger.EscribeLog("SustitucionIngredientesDao - SEARCH_TIEMPOS_ALIMENTACION_IN_MINUTA : " + sqlQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Obtiene el listado de platillos para una minuta - regimien - tiempo de alimentacion
        /// </summary>
        /// <param name="dto"></param>
        public List<tbl_Pca_CatPlatilloDto> SEARCH_PLATILLOS_BY_MINUTA_REGIMEN_TIEMPO(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            string sqlQuery = "";
            try
            {
                SqlCommand sqlComand = GetNewCommand(SP_SEARCH_PLATILLOS_FOR_MINUTA_REGIMEN_TIEMPO);
                sqlComand.CommandType = CommandType.StoredProcedure;
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", dto.iCveMinutaDesarrollada));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", dto.iCveCatRegimenAlimenticio));
                // The meal-time key is normally one returned by
                // SEARCH_TIEMPOS_ALIMENTACION_BY_MINUTA_REGIMEN for the same menu and diet.
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", dto.iCveHorarioAlimentacion));
                sqlQuery = "usp_Pca_SearchPlatillosByMinDesAndRegAliAndTiemAli   @p_iCveMinutaDesarrollada = " + dto.iCveMinutaDesarrollada + ", " + "@p_iCveCatRegimenAlimenticio = " + dto.iCveCatRegimenAlimenticio + ", " + "@p_iCveHorarioAlimentacion = " + dto.iCveHorarioAlimentacion;

                SqlDataReader sqlResult;
                List<tbl_Pca_CatPlatilloDto> result;
                sqlResult = sqlComand.ExecuteReader();
                result = new List<tbl_Pca_CatPlatilloDto>();
                tbl_Pca_CatPlatilloDto elemento;

                while (sqlResult.Read())
                {
                    // Convert.ToInt16 limits the dish key to -32768..32767. A key of 40000 would
                    // throw OverflowException, which this catch does not handle.
                    elemento = new tbl_Pca_CatPlatilloDto
                    {
                        iCveCatPlatillo = Convert.ToInt16(sqlResult["CveCatPlatillo"]),
                        cDescripcion = Convert.ToString(sqlResult["Descripcion"]),
                    };
                    result.Add(elemento);
                }
                sqlResult.Close();
                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("SustitucionIngredientesDao - SEARCH_PLATILLOS_FOR_MINUTA_REGIMEN_TIEMPO : " + sqlQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Obtiene el listado de ingredientes para una minuta - regimien - tiempo de alimentacion - platillo
        /// </summary>
        /// <param name="dto"></param>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> SEARCH_INGREDIENTES_BY_MINUTA_REGIMEN_TIEMPO_PLATILLO(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            string sqlQuery = "";
            try
            {
                SqlCommand sqlComand = GetNewCommand(SP_SEARCH_INGREDIENTES_FOR_MINUTA_REGIMEN_TIEMPO_PLATILLO);
                sqlComand.CommandType = CommandType.StoredProcedure;
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", dto.iCveMinutaDesarrollada));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", dto.iCveCatRegimenAlimenticio));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", dto.iCveHorarioAlimentacion));
                // The dish key is normally the iCveCatPlatillo returned by
                // SEARCH_PLATILLOS_BY_MINUTA_REGIMEN_TIEMPO.
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", dto.iCveCatPlatillo));
                sqlQuery = "usp_Pca_SearchIngredientesByMinDesAndRegAliAndTiemAliAndPlat   @p_iCveMinutaDesarrollada = " + dto.iCveMinutaDesarrollada + ", " + "@p_iCveCatRegimenAlimenticio = " + dto.iCveCatRegimenAlimenticio + ", " + "@p_iCveHorarioAlimentacion = " + dto.iCveHorarioAlimentacion + ", " + "@p_iCveCatPlatillo = " + dto.iCveCatPlatillo;

                SqlDataReader sqlResult;
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> result;
                sqlResult = sqlComand.ExecuteReader();
                result = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();
                tbl_Pca_MinutaDesarrollada_DetalleExtendedDto elemento;
                // The row counter restarts at 1 on every call, so three returned ingredients get
                // 1, 2 and 3 in reader order. It is a display sequence, not a database key.
                int consecutivo = 1;

                while (sqlResult.Read())
                {
                    // CveIngrediente may be null and is mapped to null. CveCatGrupoSustitucion has
                    // no DBNull check, so a null group throws InvalidCastException. Both the
                    // original and the substituted name are read, and a DBNull name becomes an
                    // empty string.
                    elemento = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iConsecutivo=consecutivo++,
                        iCveIngrediente = DBNull.Value.Equals(sqlResult["CveIngrediente"]) ? (int?)null : Convert.ToInt32(sqlResult["CveIngrediente"]),
                        iCveCatGrupoSustitucion = Convert.ToInt32(sqlResult["CveCatGrupoSustitucion"]),
                        cNombreIngrediente = Convert.ToString(sqlResult["IngredienteOriginal"]),
                        cNombreIngredienteSustituido = Convert.ToString(sqlResult["IngredienteSustituido"])
                    };
                    result.Add(elemento);
                }
                sqlResult.Close();
                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("SustitucionIngredientesDao - SEARCH_INGREDIENTES_FOR_MINUTA_REGIMEN_TIEMPO_PLATILLO : " + sqlQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Obtiene los ingredientes de sustitución por grupo de sustitución
        /// </summary>
        /// <param name="dto"></param>
        public List<tbl_Pca_CatIngredienteSustitucionDto> SEARCH_INGREDIENTES_SUSTITUCION_BY_INGREDIENTE_ORIGINAL(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            string sqlQuery = "";
            try
            {
                SqlCommand sqlComand = GetNewCommand(SP_SEARCH_INGREDIENTES_SUSTITUCION_FOR_GRUPO_SUSTITUCION);
                sqlComand.CommandType = CommandType.StoredProcedure;
                // Only the ingredient key is sent, usually one taken from a row of the ingredient
                // lookup. The substitution group is not passed here.
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveIngredienteOriginal", dto.iCveIngrediente));
                sqlQuery = "usp_Pca_SearchCatIngredientesSustitucionByGrupoSustitucion @p_iCveIngredienteOriginal = " + dto.iCveIngrediente;

                SqlDataReader sqlResult;
                List<tbl_Pca_CatIngredienteSustitucionDto> result;
                sqlResult = sqlComand.ExecuteReader();
                result = new List<tbl_Pca_CatIngredienteSustitucionDto>();
                tbl_Pca_CatIngredienteSustitucionDto elemento;

                while (sqlResult.Read())
                {
                    // Each candidate carries its substitution key and description. The key is what
                    // SET_SUSTITUCION_INGREDIENTES later sends as the substitute ingredient.
                    elemento = new tbl_Pca_CatIngredienteSustitucionDto()
                    {
                        iCveCatIngredienteSustitucion = Convert.ToInt32(sqlResult["CveCatIngredienteSustitucion"]),
                        cDescripcion = Convert.ToString(sqlResult["Descripcion"])
                    };
                    result.Add(elemento);
                }
                sqlResult.Close();
                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("SustitucionIngredientesDao - SEARCH_INGREDIENTES_SUSTITUCION_BY_GRUPO_SUSTITUCION : " + sqlQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #region Estandar Pedido CRUD
        /// <summary>
        /// Setea la sustitución del ingrediente
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool SET_SUSTITUCION_INGREDIENTES(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            string sqlQuery = "";
            try
            {
                SqlCommand sqlComand = GetNewCommand(SP_SET_SUSTITUCION_INGREDIENTES);
                sqlComand.CommandType = CommandType.StoredProcedure;
                sqlComand.Parameters.Add(NewInputParameter("@p_iTipoSustitucion", dto.iTipoSustitucion));
                // Two menu keys, Inicio and Final, delimit the range of developed menus the
                // procedure acts on, rather than a single menu.
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada_Inicio", dto.iCveMinutaDesarrollada_Inicio));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada_Final", dto.iCveMinutaDesarrollada_Final));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", dto.iCveCatRegimenAlimenticio));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", dto.iCveHorarioAlimentacion));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", dto.iCveCatPlatillo));
                // The original ingredient comes from iCveIngrediente and the substitute from
                // iCveCatIngredienteSustitucion. Both fields must be set on the same DTO before
                // the call.
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveIngrediente_Original", dto.iCveIngrediente));
                sqlComand.Parameters.Add(NewInputParameter("@p_iCveIngrediente_Sustituido", dto.iCveCatIngredienteSustitucion));
                sqlQuery = "usp_Pca_GeneraSustitucionIngredientes " +
                    "@p_iTipoSustitucion = " + dto.iTipoSustitucion +
                    ", @p_iCveMinutaDesarrollada_Inicio = " + dto.iCveMinutaDesarrollada_Inicio +
                    ", @p_iCveMinutaDesarrollada_Final = " + dto.iCveMinutaDesarrollada_Final +
                    ", @p_iCveCatRegimenAlimenticio = " + dto.iCveCatRegimenAlimenticio +
                    ", @p_iCveHorarioAlimentacion = " + dto.iCveHorarioAlimentacion +
                    ", @p_iCveCatPlatillo = " + dto.iCveCatPlatillo +
                    ", @p_iCveIngrediente_Original = " + dto.iCveIngrediente +
                    ", @p_iCveIngrediente_Sustituido = " + dto.iCveCatIngredienteSustitucion;

                SqlDataReader sqlResult;
                Boolean result;
                // ExecuteReader is used so the procedure's returned row can be read as the
                // outcome.
                sqlResult = sqlComand.ExecuteReader();
                result = false;

                // The first column of every row is converted, and the last row wins. If rows 1
                // then 0 arrive, the result is false. With no rows, the result stays false.
                while (sqlResult.Read())
                {
                    result = Convert.ToBoolean(sqlResult[0]);
                }
                // Closing here keeps the connection usable for any further statements the caller
                // runs before committing the transaction.
                sqlResult.Close();
                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("SustitucionIngredientesDao - SET_SUSTITUCION_INGREDIENTES : " + sqlQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
        #endregion

        #endregion
    }
}
