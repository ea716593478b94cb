/*
 * Runs census-detail stored procedures on the connection and transaction the caller passes in. The
 * three operations are inserting one detail row, reading rows mapped to Pca_Censo_DetalleDto by
 * column position, and updating a row's detail key with its unit, delegation, scheme and locality
 * codes. Each method builds a readable text form of its call in SQL for the log line only, then
 * runs the command. On a SqlException it logs that text with the error and throws a new Exception.
 */
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_Censo_DetalleDao : AbstractDao
    {
        #region "Constructor"
        /// <summary>
        /// Hands the caller's connection and transaction to AbstractDao, and GetNewCommand later
        /// builds each command from them; this class never opens, commits or closes either one.
        /// </summary>
        public Pca_Censo_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion

        #region "StoreProcedures"
        private const string SP_GENERAR_CENSO = "usp_Pca_GenerarCenso";
        private const string SP_GENERAR_CENSO_DETALLE = "usp_Pca_GenerarCenso_Detalle";
        private const string SP_SEARCH_PCA_CENSO_DETALLE_SYNC = "usp_ReadSyncPca_Censo_Detalle";
        private const string SP_UPDATE_PCA_CENSO_DETALLE_SYNC = "usp_UpdateSyncPca_Censo_Detalle";
        #endregion

        /// <summary>
        /// Inserts one detail row from iCveCenso, iCveHorarioAlimentacion and iAsistencias and
        /// returns nothing, so the caller knows it succeeded only because no exception was thrown.
        /// </summary>
        public void INSERTAR_CENSO_DETALLE(Pca_Censo_DetalleDto censoDetalle)
        {
            // Declared outside the try so the catch can log whatever text was built; it is still
            // empty if the failure comes before the text is assigned.
            string SQL = String.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GENERAR_CENSO_DETALLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCenso", censoDetalle.iCveCenso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", censoDetalle.iCveHorarioAlimentacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iAsistencias", censoDetalle.iAsistencias));

                // Text for the log line only; the command that runs uses the parameters added
                // above, not this string.
                SQL = "usp_Pca_GenerarCenso @p_iCveCenso =" + censoDetalle.iCveCenso +
                    ", @p_iCveHorarioAlimentacion =" + censoDetalle.iCveHorarioAlimentacion +
                    ", @p_iAsistencias=" + censoDetalle.iAsistencias;

                sqlCommand.ExecuteNonQuery();
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - INSERTAR_CENSO_DETALLE : " + SQL + " | Error: " + ex.Message);
                // Callers get a plain Exception that carries only the SqlException's message.
                // Other exception types are not caught here and pass up without being logged.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns an empty list when the procedure yields no rows.
        /// </summary>
        public List<Pca_Censo_DetalleDto> SEARCH_PCA_CENSO_DETALLE_SYNC()
        {
            string SQL = string.Empty;

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PCA_CENSO_DETALLE_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                SQL = SP_SEARCH_PCA_CENSO_DETALLE_SYNC;

                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<Pca_Censo_DetalleDto> lCensoDetalle = new List<Pca_Censo_DetalleDto>();

                while (dr.Read())
                {
                    // Columns are read by ordinal, so the procedure must return them in exactly
                    // this order: 0 detail key, 1 unit, 2 delegation, 3 scheme, 4 locality, 5
                    // census key, 6 feeding-schedule key, 7 attendances. The last read uses column
                    // without incrementing it, so it stops at 7.
                    var column = 0;
                    Pca_Censo_DetalleDto item = new Pca_Censo_DetalleDto();
                    item.iCveCensoDetalle = DBNullToNotNull.GetInt(dr, column++);
                    item.CveNumeroUnidad = DBNullToNotNull.GetString(dr, column++);
                    item.CveDelegacion = DBNullToNotNull.GetString(dr, column++);
                    item.CveEsquema = DBNullToNotNull.GetString(dr, column++);
                    item.CveLocalidad = DBNullToNotNull.GetString(dr, column++);
                    item.iCveCenso = DBNullToNotNull.GetInt(dr, column++);
                    item.iCveHorarioAlimentacion = DBNullToNotNull.GetInt(dr, column++);
                    item.iAsistencias = DBNullToNotNull.GetInt(dr, column);
                    lCensoDetalle.Add(item);
                }

                dr.Close();
                return lCensoDetalle;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - SEARCH_PCA_CENSO_DETALLE_SYNC : " + SQL + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Sends the detail key and the four location codes, with the codes typed as Char.
        /// iCveCenso, iCveHorarioAlimentacion and iAsistencias are not passed.
        /// </summary>
        public bool UPDATE_PCA_CENSO_DETALLE_SYNC(Pca_Censo_DetalleDto dto)
        {
            string SQL = string.Empty;

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PCA_CENSO_DETALLE_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCensoDetalle", SqlDbType.Int, dto.iCveCensoDetalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.CveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.CveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.Char, dto.CveEsquema));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.Char, dto.CveLocalidad));


                // Log text only. A null key, or a null or empty code, is written as the word null;
                // for example, key 15 with an empty CveEsquema is logged as "@p_iCveCensoDetalle =
                // 15, ..., @p_CveEsquema = null, ...".
                SQL = "usp_UpdateSyncPca_Censo_Detalle " +
                                        "@p_iCveCensoDetalle = " + ((dto.iCveCensoDetalle == null) ? "null" : dto.iCveCensoDetalle.ToString()) +
                                        ", @p_CveNumeroUnidad = " + ((string.IsNullOrEmpty(dto.CveNumeroUnidad)) ? "null" : dto.CveNumeroUnidad) +
                                        ", @p_CveDelegacion = " + ((string.IsNullOrEmpty(dto.CveDelegacion)) ? "null" : dto.CveDelegacion) +
                                        ", @p_CveEsquema = " + ((string.IsNullOrEmpty(dto.CveEsquema)) ? "null" : dto.CveEsquema) +
                                        ", @p_CveLocalidad = " + ((string.IsNullOrEmpty(dto.CveLocalidad)) ? "null" : dto.CveLocalidad);

                // Returns true whenever ExecuteNonQuery completes, whatever row count it reports,
                // so failures show up only as exceptions.
                bool bClose = false;
                int retorno = sqlCommand.ExecuteNonQuery();
                bClose = true;
                return bClose;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - UPDATE_PCA_CENSO_DETALLE_SYNC : " + SQL + " | Error: " + ex.Message);
                // Unlike the other two methods, the thrown message puts the class name, method
                // name and logged call text in front of the SQL error.
                throw new Exception(this.GetType().Name + " - UPDATE_PCA_CENSO_DETALLE_SYNC : " + SQL + " | Error: " + ex.Message);
            }
        }

    }


}
