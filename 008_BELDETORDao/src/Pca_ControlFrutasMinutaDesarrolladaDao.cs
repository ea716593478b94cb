/*
 * Reads and writes the fruit assignments of developed menus (minutas) through four stored
 * procedures. The connection and transaction given to the constructor are passed on to
 * AbstractDao. Two methods serve synchronisation: one reads every row by column position into
 * DTOs, and the other sends one DTO's key and location codes back. The other two read the fruits
 * assigned to one menu by column name, and ask a procedure to generate an assignment for a dish
 * type, meal schedule and fruit. Each method builds a readable call string only for logging, and
 * on SqlException logs it before throwing again.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Sql;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_ControlFrutasMinutaDesarrolladaDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names. Three of the log strings below repeat these names as literals,
        /// so renaming a procedure here does not change what gets logged by those methods.
        /// </summary>
        private const String SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC = "usp_ReadSyncPca_ControlFrutasMinutaDesarrollada";
        private const String SP_UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC = "usp_UpdateSyncPca_ControlFrutasMinutaDesarrollada";
        private const string SP_SEARCH_MINUTAS_RDS_CON_FRUTAS = "usp_Pca_ReadFrutasAguaPlatilloByMinutaRds";
        private const string SP_SET_FRUTAS_AGUA_PLATILLO_MINUTA_RDS = "usp_Pca_GeneraAsignacionFrutasAguaPlatillo";

        public Pca_ControlFrutasMinutaDesarrolladaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }
      
        /// <summary>
        /// Listado de todos los registros de control de frutas minuta RDS para sincronizacion 
        /// </summary>
        /// <returns>List<Pca_ControlFrutasMinutaDesarrolladaDto></returns>
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC()
        {

            // Holds the text written to the log if a SqlException occurs. It stays empty if the
            // failure happens before the assignment below, for example inside GetNewCommand.
            string execString = "";

            try
            {
                SqlCommand sqlComm = GetNewCommand(SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC);
                sqlComm.CommandType = CommandType.StoredProcedure;

                execString = SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC;

                Int32 afectados = 0;
                SqlDataReader sqlDtr = sqlComm.ExecuteReader();
                List<Pca_ControlFrutasMinutaDesarrolladaDto> listaPca_ControlFrutasMinutaDesarrolladaDto = new List<Pca_ControlFrutasMinutaDesarrolladaDto>();
                // Columns are read by position, so the procedure must return them in exactly this
                // order, ordinals 0 to 7: key, the four location codes, detail key, fruit key and
                // proportion. Adding or reordering a column shifts every following field. A result
                // with no rows gives an empty list, not null.
                while (sqlDtr.Read())
                {
                    Pca_ControlFrutasMinutaDesarrolladaDto Pca_ControlFrutasMinutaDesarrolladaDto = new Pca_ControlFrutasMinutaDesarrolladaDto();
                    Int32 colToRead = 0;

                    Pca_ControlFrutasMinutaDesarrolladaDto.iCveControlFrutasMinutaDesarrollada = DBNullToNotNull.GetInt(sqlDtr, colToRead++);
                    Pca_ControlFrutasMinutaDesarrolladaDto.CveNumeroUnidad = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_ControlFrutasMinutaDesarrolladaDto.CveDelegacion = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_ControlFrutasMinutaDesarrolladaDto.CveEsquema = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_ControlFrutasMinutaDesarrolladaDto.CveLocalidad = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_ControlFrutasMinutaDesarrolladaDto.iCveMinutaDesarrollada_Detalle = DBNullToNotNull.GetInt(sqlDtr, colToRead++);
                    Pca_ControlFrutasMinutaDesarrolladaDto.iCveCatFrutas = DBNullToNotNull.GetInt(sqlDtr, colToRead++);
                    Pca_ControlFrutasMinutaDesarrolladaDto.dProporcion = DBNullToNotNull.GetDecimal(sqlDtr, colToRead++);
                    listaPca_ControlFrutasMinutaDesarrolladaDto.Add(Pca_ControlFrutasMinutaDesarrolladaDto);
                    afectados++;
                }
                sqlDtr.Close();
                return listaPca_ControlFrutasMinutaDesarrolladaDto;
            }
            catch (SqlException sqlexc)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC : " + execString + " | Error: " + sqlexc.Message);
                // Rethrows the same SqlException object after logging. Unlike the other methods in
                // this class, callers of this one can still catch SqlException by type.
                throw sqlexc;
            }
        }

        /// <summary>
        /// Actualiza un registro en la base de datos o inserta si no existe
        /// </summary>
        /// <param name="dto">The DTO of the database table Pca_ControlFrutasMinutaDesarrollada</param>
        /// <returns>bool</returns>
        public bool UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC(Pca_ControlFrutasMinutaDesarrolladaDto dto)
        {

            string execString = "";

            try
            {

                SqlCommand sqlComm = GetNewCommand(SP_UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC);
                sqlComm.CommandType = CommandType.StoredProcedure;



                /* Parameters */
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveControlFrutasMinutaDesarrollada", SqlDbType.Int, dto.iCveControlFrutasMinutaDesarrollada));
                // Only the key and the four location codes are sent. The DTO's detail key, fruit
                // key and proportion are not passed to the procedure.
                sqlComm.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                sqlComm.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                sqlComm.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                sqlComm.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));


                // This text is only for the log; values reach the server through the parameters
                // above. Each location code goes through ToString(), so all four must be non-null.
                // A null one raises NullReferenceException here, before the command runs, and the
                // SqlException handler below does not catch it.
                execString = "usp_UpdateSyncPca_ControlFrutasMinutaDesarrollada "
                + " @p_iCveControlFrutasMinutaDesarrollada = " + dto.iCveControlFrutasMinutaDesarrollada.ToString()
                + " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString()
                + " @p_CveDelegacion = " + dto.CveDelegacion.ToString()
                + " @p_CveEsquema = " + dto.CveEsquema.ToString()
                + " @p_CveLocalidad = " + dto.CveLocalidad.ToString()
                ;

                Boolean result = false;
                // Returns true whenever the call completes, because the affected-row count is not
                // checked. A call that touches no row still yields true, and failure shows up only
                // as an exception.
                Int32 afectados = sqlComm.ExecuteNonQuery();

                result = true;
                return result;
            }
            catch (SqlException sqlexc)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC : " + execString + " | Error: " + sqlexc.Message);
                // Wraps the error in a plain Exception whose message carries the method name and
                // call text. The SqlException is not attached, so callers cannot catch it by type.
                throw new Exception("Pca_ControlFrutasMinutaDesarrolladaDao - UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC : " + execString + " | Error: " + sqlexc.Message);
            }
        }



        /// <summary>
        /// Busca asignaciones de frutas a una minuta RDS.
        /// </summary>
        /// <param name="iCveMinutaDesarrollada">Clave de la minuta desarrollada</param>
        /// <returns>Listado de frutas asignadas a minuta</returns>
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> SEARCH_CONTROL_FRUTAS_MINUTA_DESARROLLADA(int iCveMinutaDesarrollada)
        {
            string execString = "";
            try
            {
                SqlCommand sqlComm = GetNewCommand(SP_SEARCH_MINUTAS_RDS_CON_FRUTAS);
                sqlComm.CommandType = CommandType.StoredProcedure;
                // parameters 
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));


                execString = "usp_Pca_ReadFrutasAguaPlatilloByMinutaRds"
                + "@p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada;

                SqlDataReader sqlDtr = sqlComm.ExecuteReader();

                List<Pca_ControlFrutasMinutaDesarrolladaDto> listaControlFrutasMinutaDesarrollada = new List<Pca_ControlFrutasMinutaDesarrolladaDto>();
                while (sqlDtr.Read())
                {
                    Pca_ControlFrutasMinutaDesarrolladaDto pca_ControlFrutasMinutaDesarrollada = new Pca_ControlFrutasMinutaDesarrolladaDto();


                    // Only the dish key and the meal-schedule key of the detail are filled. A null
                    // CveCatPlatillo becomes 0, while a null CveHorarioAlimentacion stays null, so
                    // consumers can tell a missing schedule apart from a real key.
                    pca_ControlFrutasMinutaDesarrollada.Pca_MinutaDesarrollada_DetalleDto = new Pca_MinutaDesarrollada_DetalleDto()
                    {
                        iCveCatPlatillo = Convert.ToInt32(DBNull.Value.Equals(sqlDtr["CveCatPlatillo"]) ? 0 : Convert.ToInt32(sqlDtr["CveCatPlatillo"])),
                        iCveHorarioAlimentacion = DBNull.Value.Equals(sqlDtr["CveHorarioAlimentacion"]) ? (int?)null : Convert.ToInt32(sqlDtr["CveHorarioAlimentacion"]),
                    };

                    // CveCatFruta has no DBNull check, so it must be non-null. A null value makes
                    // Convert.ToInt32 throw InvalidCastException, which the SqlException handler
                    // does not catch or log. A null NombreFruta becomes an empty string through
                    // Convert.ToString.
                    pca_ControlFrutasMinutaDesarrollada.iCveCatFrutas = Convert.ToInt32(sqlDtr["CveCatFruta"]);
                    pca_ControlFrutasMinutaDesarrollada.Pca_CatFrutasDto = new Pca_CatFrutasDto()
                    {
                        cDescripcion = Convert.ToString(sqlDtr["NombreFruta"]),
                    };
                    listaControlFrutasMinutaDesarrollada.Add(pca_ControlFrutasMinutaDesarrollada);
                }

                sqlDtr.Close();

                return listaControlFrutasMinutaDesarrollada;
            }
            catch (SqlException sqlex)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - SEARCH_FRUTAS_ASIGNADAS_MINUTA_DESARROLLADA : " + execString + " | Error: " + sqlex.Message);
                // Passes on only the SQL error message, wrapped in a plain Exception.
                throw new Exception(sqlex.Message);
            }
        }


        /// <summary>
        /// Actualiza las proporciones de frutas para platillo principal de una DesgloceRds/PlatilloPrincipal.
        /// </summary>
        /// <param name="iCveMinutaDesarollada">ClaveRds/MinutaDesarrollada</param>
        /// <param name="iCveHorarioAlimentacion">ClaveHorarioAlimentacion</param>
        /// <param name="iCveCatFruta">ClaveFruta</param>
        /// <returns>True si la operacion tuvo exito</returns>
        public bool INSERT_CONTROL_FRUTAS_MINUTA_DESARROLLADA(long iCveMinutaDesarollada
                                                             , int tipoPlatillo
                                                             , int iCveHorarioAlimentacion
                                                             , int iCveCatFruta)
        {
            string execString = "";
            try
            {
                SqlCommand sqlComm = GetNewCommand(SP_SET_FRUTAS_AGUA_PLATILLO_MINUTA_RDS);
                sqlComm.CommandType = CommandType.StoredProcedure;

                /* Parameters */
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarollada));
                sqlComm.Parameters.Add(NewInputParameter("@p_iTipoPlatillo", tipoPlatillo));
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveCatFruta", iCveCatFruta));

                // For the arguments (10, 1, 3, 7) this gives
                // 'usp_Pca_GeneraAsignacionFrutasAguaPlatillo  @p_iCveMinutaDesarrollada = 10,
                // @p_iTipoPlatillo = 1, @p_iCveHorarioAlimentacion = 3, @p_iCveCatFruta = 7'. The
                // string is used only in the log message.
                execString = "usp_Pca_GeneraAsignacionFrutasAguaPlatillo "
                + " @p_iCveMinutaDesarrollada = " + iCveMinutaDesarollada
                + ", @p_iTipoPlatillo = " + tipoPlatillo
                + ", @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion
                + ", @p_iCveCatFruta = " + iCveCatFruta;

                var afectados = sqlComm.ExecuteNonQuery();
                // True means only that the procedure ran without a SqlException; the row count in
                // afectados is not used.
                return true;
            }
            catch (SqlException sqlex)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - INSERT_CONTROL_FRUTAS_MINUTA_DESARROLLADA : " + execString + " | Error: " + sqlex.Message);
                throw new Exception(sqlex.Message);
            }
        }
    }
}
