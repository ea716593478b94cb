/*
 * Data access for census detail rows through stored procedures: one method inserts a detail for a
 * census from its iCveCensoDetalle-free fields iCveCenso, iCveHorarioAlimentacion and
 * iAsistencias, one reads the rows the sync procedure returns, and one writes the four location
 * keys back for a single detail. The class keeps no state beyond procedure names. Each method
 * takes a command from the base class, which works on the connection and transaction given to the
 * constructor, and none of them opens, commits or closes those. Each method builds a readable
 * script string of the call only for the error log. On a SqlException it logs that string and
 * throws a new Exception.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_Censo_DetalleDao : AbstractDao
    {
        private const string SP_GENERAR_CENSO = "usp_Pca_GenerarCenso";
        private const string SP_GENERAR_CENSO_DETALLE = "usp_Pca_GenerarCenso_Detalle";

        /// <summary>
        /// The sync read returns iCveCensoDetalle with each row, and that is the key the sync
        /// update takes as its first parameter.
        /// </summary>
        private const string SP_SEARCH_PCA_CENSO_DETALLE_SYNC = "usp_ReadSyncPca_Censo_Detalle";
        private const string SP_UPDATE_PCA_CENSO_DETALLE_SYNC = "usp_UpdateSyncPca_Censo_Detalle";

        /// <summary>
        /// The caller owns the connection and transaction, so all three methods run inside whatever
        /// transaction was supplied, and committing or rolling back is left to the caller.
        /// </summary>
        public Pca_Censo_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        : base(sqlConnection, sqlTransaction)
        {
        }

        public void INSERTAR_CENSO_DETALLE(Pca_Censo_DetalleDto censoDetalle)
        {
            string script = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_GENERAR_CENSO_DETALLE);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iCveCenso", censoDetalle.iCveCenso));
                command.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", censoDetalle.iCveHorarioAlimentacion));
                command.Parameters.Add(NewInputParameter("@p_iAsistencias", censoDetalle.iAsistencias));

                // This text is never sent to the server; it exists only so the catch block can log
                // which call failed with which values.
                script = "usp_Pca_GenerarCenso @p_iCveCenso =" + censoDetalle.iCveCenso.ToString()
                                                  + ", @p_iCveHorarioAlimentacion ="+ censoDetalle.iCveHorarioAlimentacion.ToString()
                                                  + ", @p_iAsistencias="+ censoDetalle.iAsistencias.ToString();

                // Nothing is returned and the affected-row count is discarded, so success means
                // only that no exception was raised.
                command.ExecuteNonQuery();
                
            }
            catch (SqlException e)
            {
                // Only SqlException is caught. The new Exception keeps the message but not the
                // original exception, so callers lose the SQL error number and stack trace.
                CommonLogger.EscribeLog("Pca_Censo_DetalleDao - INSERTAR_CENSO_DETALLE : " + script + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        /// <summary>
        /// Reads every row the sync procedure returns into a new list. An empty result set yields
        /// an empty list, never null.
        /// </summary>
        public List<Pca_Censo_DetalleDto> SEARCH_PCA_CENSO_DETALLE_SYNC()
        {
            string script = "";
            SqlCommand command = GetNewCommand(SP_SEARCH_PCA_CENSO_DETALLE_SYNC);
            command.CommandType = CommandType.StoredProcedure;
            script = SP_SEARCH_PCA_CENSO_DETALLE_SYNC;
            SqlDataReader dataReader = null;
            try
            {
                dataReader = command.ExecuteReader();

                List<Pca_Censo_DetalleDto> listResult = new List<Pca_Censo_DetalleDto>();

                while (dataReader.Read())
                {
                    Pca_Censo_DetalleDto censoDetalle;
                    // Columns are read by position, so the procedure must return them in exactly
                    // this order: 0 iCveCensoDetalle, 1 CveNumeroUnidad, 2 CveDelegacion, 3
                    // CveEsquema, 4 CveLocalidad, 5 iCveCenso, 6 iCveHorarioAlimentacion, 7
                    // iAsistencias. i restarts at 0 for each row.
                    int i = 0;
                    censoDetalle = new Pca_Censo_DetalleDto();
                    censoDetalle.iCveCensoDetalle = DBNullToNotNull.GetInt(dataReader, i++);
                    censoDetalle.CveNumeroUnidad = DBNullToNotNull.GetString(dataReader, i++);
                    censoDetalle.CveDelegacion = DBNullToNotNull.GetString(dataReader, i++);
                    censoDetalle.CveEsquema = DBNullToNotNull.GetString(dataReader, i++);
                    censoDetalle.CveLocalidad = DBNullToNotNull.GetString(dataReader, i++);
                    censoDetalle.iCveCenso = DBNullToNotNull.GetInt(dataReader, i++);
                    censoDetalle.iCveHorarioAlimentacion = DBNullToNotNull.GetInt(dataReader, i++);
                    censoDetalle.iAsistencias = DBNullToNotNull.GetInt(dataReader, i);

                    listResult.Add(censoDetalle);
                }

                return listResult;

            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_Censo_DetalleDao - SEARCH_PCA_CENSO_DETALLE_SYNC : " + script + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
            finally
            {
                // The finally runs on both the return and the throw path, so the reader is closed
                // either way. An open reader would block further commands on this connection
                // unless multiple active result sets are enabled.
                if (dataReader != null && !dataReader.IsClosed)
                {
                    dataReader.Close();
                }
            }
        }

        /// <summary>
        /// Returns true whenever the procedure call completes. The affected-row count is not
        /// checked, so an update matching no rows still yields true, and failures arrive as
        /// exceptions rather than false.
        /// </summary>
        public Boolean UPDATE_PCA_CENSO_DETALLE_SYNC(Pca_Censo_DetalleDto dto)
        {
            string script = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_UPDATE_PCA_CENSO_DETALLE_SYNC);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iCveCensoDetalle", SqlDbType.Int, dto.iCveCensoDetalle));
                command.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.CveNumeroUnidad));
                command.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.CveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.Char, dto.CveEsquema));
                command.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.Char, dto.CveLocalidad));

                // In the log text a null or empty key prints as the word null, so both cases look
                // the same there. For example, CveEsquema "" logs as @p_CveEsquema = null.
                script = "usp_UpdateSyncPca_Censo_Detalle @p_iCveCensoDetalle = " 
                       + dto.iCveCensoDetalle.ToString()
                       + ", @p_CveNumeroUnidad = "+ (string.IsNullOrEmpty(dto.CveNumeroUnidad) ? "null" : dto.CveNumeroUnidad)
                       + ", @p_CveDelegacion = " + (string.IsNullOrEmpty(dto.CveDelegacion) ? "null" : dto.CveDelegacion)
                       + ", @p_CveEsquema = " + (string.IsNullOrEmpty(dto.CveEsquema) ? "null" : dto.CveEsquema)
                       + ", @p_CveLocalidad = " + (string.IsNullOrEmpty(dto.CveLocalidad) ? "null" : dto.CveLocalidad);

                Boolean wasUpdated = false;
                int resultado = command.ExecuteNonQuery();
                wasUpdated = true;

                return wasUpdated;
            }
            catch (SqlException e)
            {

                CommonLogger.EscribeLog("Pca_Censo_DetalleDao - UPDATE_PCA_CENSO_DETALLE_SYNC : " + script + " | Error: " + e.Message);
                // Unlike the other two methods, the thrown message repeats the class, method and
                // script text, so a caller sees the failing call without reading the log.
                throw new Exception("Pca_Censo_DetalleDao - UPDATE_PCA_CENSO_DETALLE_SYNC : " + script + " | Error: " + e.Message);
            }
        }

    }
}
