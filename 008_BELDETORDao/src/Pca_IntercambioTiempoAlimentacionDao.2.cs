/*
 * Runs the stored procedures for swapping meal times (TA) within a diet regimen's current plan,
 * and for syncing those swap records. SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL reads candidate rows by
 * column name into nested DTOs, and INTERCAMBIAR_TA applies one swap chosen by minuta, meal time
 * and menu consecutive. The sync pair reads pending swap records by column position and marks one
 * as synced by its id and four location keys. Each method keeps the call as text in a local Query
 * for logging; a SqlException is logged and then thrown again, either as is or wrapped in a plain
 * Exception.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using System.Text;

using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

namespace BELDETOR.Dao
{
    public class Pca_IntercambioTiempoAlimentacionDao : AbstractDao
    {
        /// <summary>
        /// The connection and transaction go to AbstractDao as given; commands are made through its
        /// GetNewCommand.
        /// </summary>
        public Pca_IntercambioTiempoAlimentacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        { }

        #region Constantes

        // Constantes para intercambios de planes diarios con tiempos de alimentacion en RDS CS
        private const string SP_SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL = "usp_Pca_SearchIntercambiosTAPlanActual";
        /// <summary>
        /// Takes the minuta id, meal time id and menu consecutive; see INTERCAMBIAR_TA.
        /// </summary>
        private const string SP_INTERCAMBIAR_TA = "usp_Pca_IntercambiarTA";
        private const string SP_SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC = "usp_ReadSyncPca_IntercambioTiempoAlimentacion";
        /// <summary>
        /// Takes the swap id plus four location keys, all sent as Char parameters.
        /// </summary>
        private const string SP_UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC = "usp_UpdateSyncPca_IntercambioTiempoAlimentacion";

        #endregion

        /// <summary>
        /// Lists the minutas, meal times and menu consecutives of the current plan for the given
        /// regimen id.
        /// </summary>
        public List<Pca_IntercambioTiempoAlimentacionDto> SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL(int iCveCatRegimenAlimenticio)
        {
            string Query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));
                // Query is only for the log message in the catch block.
                Query = "usp_Pca_SearchIntercambiosTAPlanActual " +
                    "@p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio.ToString();

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                List<Pca_IntercambioTiempoAlimentacionDto> dtoList = new List<Pca_IntercambioTiempoAlimentacionDto>();
                while (sqlDataReader.Read())
                {
                    // Columns are read by name, so their order in the procedure's result does not
                    // matter, unlike the positional sync reads below. Each nested DTO gets just
                    // one field: minuta number, meal time description or menu consecutive.
                    Pca_IntercambioTiempoAlimentacionDto dto = new Pca_IntercambioTiempoAlimentacionDto
                    {
                        iCveMinutaDesarrollada = DBNullToNotNull.GetInt(sqlDataReader, "iCveMinutaDesarrollada"),
                        Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto
                        {
                            iNumeroMinuta = DBNullToNotNull.GetInt(sqlDataReader, "iNumeroMinuta")
                        },
                        iCveHorarioAlimentacion = DBNullToNotNull.GetInt(sqlDataReader, "iCveHorarioAlimentacion"),
                        Pca_HorarioAlimentacionDto = new Pca_HorarioAlimentacionDto
                        {
                            Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto
                            {
                                cDescripcion = DBNullToNotNull.GetString(sqlDataReader, "cDescripcion")
                            }
                        },
                        Pca_MenuDto = new Pca_MenuDto
                        {
                            iConsecutivo = DBNullToNotNull.GetInt(sqlDataReader, "iConsecutivo")
                        }
                    };
                    dtoList.Add(dto);
                }
                // Closed only on the success path, after every row has been turned into a DTO;
                // with no rows the list is empty.
                sqlDataReader.Close();

                return dtoList;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA : " + Query + " | Error: " + ex.Message);
                // The new exception carries only the SQL message.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// The three values match the fields returned by SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL: minuta
        /// id, meal time id and menu consecutive.
        /// </summary>
        public bool INTERCAMBIAR_TA(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion, int iConsecutivo)
        {
            string Query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INTERCAMBIAR_TA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // All three are sent as Int parameters with an explicit SqlDbType.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", SqlDbType.Int, iCveHorarioAlimentacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, iConsecutivo));
                
                Query = "usp_Pca_IntercambiarTA " +
                    " @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString() +
                    " @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion.ToString() +
                    " @p_iConsecutivo = " + iConsecutivo.ToString();
                // The affected-row count is discarded, so the result is true whenever the call
                // completes; failures show up only as exceptions.
                sqlCommand.ExecuteNonQuery();

                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - INTERCAMBIAR_TA : " + Query + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        #region SYNC ENVIO DE LA CENTRAL A LOS CAE

        /// <summary>
        ///  Método que retorna lista de registros con los cambios del menu que se hicieron
        /// </summary>
        public List<Pca_IntercambioTiempoAlimentacionDto> SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC()
        {
            string Query = "";
            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            // Only the procedure name is logged, since this call has no parameters.
            Query = SP_SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC;
            // Declared before try so that the finally block can close it; it stays null if
            // ExecuteReader throws.
            SqlDataReader reader = null;
            try
            {

                reader = sqlCommand.ExecuteReader();
                List<Pca_IntercambioTiempoAlimentacionDto> ListaRetorno = new List<Pca_IntercambioTiempoAlimentacionDto>();
                while (reader.Read())
                {
                    int i = 0;
                    Pca_IntercambioTiempoAlimentacionDto dto = new Pca_IntercambioTiempoAlimentacionDto();
                    // Positional reads: the procedure must return swap id, unit, delegation,
                    // schema, locality, minuta id, meal time id, menu id and date in this order.
                    dto.iCveIntercambioTiempoAlimentacion = DBNullToNotNull.GetInt(reader, i++);
                    dto.CveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                    dto.CveDelegacion = DBNullToNotNull.GetString(reader, i++);
                    dto.CveEsquema = DBNullToNotNull.GetString(reader, i++);
                    dto.CveLocalidad = DBNullToNotNull.GetString(reader, i++);
                    dto.iCveMinutaDesarrollada = DBNullToNotNull.GetInt(reader, i++);
                    dto.iCveHorarioAlimentacion = DBNullToNotNull.GetInt(reader, i++);
                    dto.iCveMenu = DBNullToNotNull.GetInt(reader, i++);
                    // The index is used without incrementing because this is the last column;
                    // after eight i++ reads it is 8, the ninth column.
                    dto.dFechaIntercambio = DBNullToNotNull.GetDateTime(reader, i);
                    ListaRetorno.Add(dto);
                }
                // An empty result gives an empty list, not null.
                return ListaRetorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC : " + Query + " | Error: " + ex.Message);
                // Only SqlException is logged; other exceptions pass up unlogged.
                throw ex;
            }
            finally
            {
                // Runs after the return as well as on a throw; the list is already complete, so
                // closing here does not change it.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Método para actualizar la marca de sincronia sync
        /// </summary>
        public Boolean UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC(Pca_IntercambioTiempoAlimentacionDto dto)
        {
            string Query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Only the swap id and location keys are sent; the minuta, meal time, menu and
                // date in the DTO are not used.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIntercambioTiempoAlimentacion", SqlDbType.Int, dto.iCveIntercambioTiempoAlimentacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.CveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.CveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.Char, dto.CveEsquema));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.Char, dto.CveLocalidad));
                ;
                // In this log text a null or empty key is written as the word null; the parameter
                // values sent to the server are not changed by this.
                Query = "usp_UpdateSyncPca_IntercambioTiempoAlimentacion" +
                " @p_iCveIntercambioTiempoAlimentacion = " + dto.iCveIntercambioTiempoAlimentacion.ToString() +
                ", @p_CveNumeroUnidad = " + (string.IsNullOrEmpty(dto.CveNumeroUnidad) ? "null" : dto.CveNumeroUnidad) +
                ", @p_CveDelegacion = " + (string.IsNullOrEmpty(dto.CveDelegacion) ? "null" : dto.CveDelegacion) +
                ", @p_CveEsquema = " + (string.IsNullOrEmpty(dto.CveEsquema) ? "null" : dto.CveEsquema) +
                ", @p_CveLocalidad = " + (string.IsNullOrEmpty(dto.CveLocalidad) ? "null" : dto.CveLocalidad);
                Boolean iResultados = false;
                // The returned count is not checked; true means only that no exception was raised.
                int res = (int)sqlCommand.ExecuteNonQuery();
                iResultados = true;
                return iResultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC : " + Query + " | Error: " + ex.Message);
                // The wrapped exception repeats the logged text, so callers see the procedure name
                // and the key values.
                throw new Exception("Pca_IntercambioTiempoAlimentacionDao - UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC : " + Query + " | Error: " + ex.Message);
            }
        }
        #endregion
    }
}
