/*
 * Runs the stored procedures behind fruit control rows for developed menus (minutas), over the
 * connection and transaction given to the base class. One group reads pending sync rows into DTOs
 * by column position, and UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC marks a row as
 * synced, keyed by the same control id and four location keys those DTOs carry. The other group
 * reads the fruits assigned to one minuta and asks the database to generate an assignment for a
 * dish and meal time. Each method keeps a readable copy of the call in a local Query string so
 * that a SqlException can be logged with it before being thrown again.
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
    public class Pca_ControlFrutasMinutaDesarrolladaDao : AbstractDao
    {
        /// <summary>
        /// The connection and transaction go to AbstractDao unchanged; every command here is then
        /// made through the base class's GetNewCommand instead of on the connection directly.
        /// </summary>
        public Pca_ControlFrutasMinutaDesarrolladaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        { }

        #region Constantes

        /// <summary>
        /// Default read procedure for the sync list;
        /// SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC_ENV also picks it when estatus is 1.
        /// </summary>
        private const string SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC = "usp_ReadSyncPca_ControlFrutasMinutaDesarrollada";
        /// <summary>
        /// Takes the control id plus the four location keys; see
        /// UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC.
        /// </summary>
        private const string SP_UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC = "usp_UpdateSyncPca_ControlFrutasMinutaDesarrollada";

        #endregion

        #region Abasto

        private const string SP_SEARCH_MINUTAS_RDS_CON_FRUTAS = "usp_Pca_ReadFrutasAguaPlatilloByMinutaRds";
        /// <summary>
        /// Called once per assignment by INSERT_CONTROL_FRUTAS_MINUTA_DESARROLLADA with four input
        /// parameters.
        /// </summary>
        private const string SP_SET_FRUTAS_AGUA_PLATILLO_MINUTA_RDS = "usp_Pca_GeneraAsignacionFrutasAguaPlatillo";

        #endregion

        #region SYNC ENVIO DE LA CENTRAL A LOS CAE

        /// <summary>
        ///  Método que retorna lista de registros con los cambios de la fruta
        /// </summary>
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC()
        {
            // Query is only text for the log; it is filled before execution so that the catch
            // block can include it.
            string Query = "";
            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            Query = SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC;
            int iResultados = 0;
            // Declared outside try so that the finally block can see it; it stays null if
            // ExecuteReader throws.
            SqlDataReader reader = null;
            try
            {
                reader = sqlCommand.ExecuteReader();
                List<Pca_ControlFrutasMinutaDesarrolladaDto> ListaRetorno = new List<Pca_ControlFrutasMinutaDesarrolladaDto>();
                while (reader.Read())
                {
                    int i = 0;
                    Pca_ControlFrutasMinutaDesarrolladaDto dto = new Pca_ControlFrutasMinutaDesarrolladaDto();
                    // Columns are read by position, so the procedure must return these eight
                    // columns in exactly this order: id, unit, delegation, schema, locality,
                    // detail id, fruit id, proportion. Reordering them in the procedure would fill
                    // the wrong fields without any error.
                    dto.iCveControlFrutasMinutaDesarrollada = DBNullToNotNull.GetInt(reader, i++);
                    dto.CveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                    dto.CveDelegacion = DBNullToNotNull.GetString(reader, i++);
                    dto.CveEsquema = DBNullToNotNull.GetString(reader, i++);
                    dto.CveLocalidad = DBNullToNotNull.GetString(reader, i++);
                    dto.iCveMinutaDesarrollada_Detalle = DBNullToNotNull.GetInt(reader, i++);
                    dto.iCveCatFrutas = DBNullToNotNull.GetInt(reader, i++);
                    dto.dProporcion = DBNullToNotNull.GetDecimal(reader, i++);
                    ListaRetorno.Add(dto);
                    iResultados++;
                }
                // With no rows the loop never runs and an empty list is returned, never null.
                return ListaRetorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC : " + Query + " | Error: " + ex.Message);
                // Only SqlException is logged here; any other exception passes up unlogged.
                throw ex;
            }
            finally
            {
                // Runs on both the return and the throw paths; the list is already fully built, so
                // closing the reader here does not affect the returned data.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        /// <summary>
        ///  Método que retorna lista de registros con los cambios de la fruta
        ///  La variable estatus nos indica la parte del proceso en la que nos encontramos:
        ///     1.- Asignacion sin Autorizar.-  Acciones para hacer el control y despues hacer el SYNC de arriba hacia abajo
        ///     2.- Autorizado.- Ya se despliega al personal indicado en "pantalla"
        /// 
        /// </summary>
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC_ENV(int estatus)
        {
            string Query = "";

            //Se agrega sp de lectura para sincronizar en bajada hacia los CAE's
            string sp_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC;
            // Any value other than 1 selects the Env procedure: estatus 1 reads
            // usp_ReadSyncPca_ControlFrutasMinutaDesarrollada, while 2, 0 or -1 all read
            // usp_ReadSyncPca_ControlFrutasMinutaDesarrolladaEnv.
            if (estatus == 1)
            {
                sp_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC = SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC;
            }
            else
            {
                sp_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC = "usp_ReadSyncPca_ControlFrutasMinutaDesarrolladaEnv";
            }
            
            SqlCommand sqlCommand = GetNewCommand(sp_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            Query = SP_SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC;
            int iResultados = 0;
            SqlDataReader reader = null;
            try
            {
                reader = sqlCommand.ExecuteReader();
                List<Pca_ControlFrutasMinutaDesarrolladaDto> ListaRetorno = new List<Pca_ControlFrutasMinutaDesarrolladaDto>();
                while (reader.Read())
                {
                    int i = 0;
                    Pca_ControlFrutasMinutaDesarrolladaDto dto = new Pca_ControlFrutasMinutaDesarrolladaDto();
                    // Same positional mapping as the parameterless method, so both procedures must
                    // return the same eight columns in the same order.
                    dto.iCveControlFrutasMinutaDesarrollada = DBNullToNotNull.GetInt(reader, i++);
                    dto.CveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                    dto.CveDelegacion = DBNullToNotNull.GetString(reader, i++);
                    dto.CveEsquema = DBNullToNotNull.GetString(reader, i++);
                    dto.CveLocalidad = DBNullToNotNull.GetString(reader, i++);
                    dto.iCveMinutaDesarrollada_Detalle = DBNullToNotNull.GetInt(reader, i++);
                    dto.iCveCatFrutas = DBNullToNotNull.GetInt(reader, i++);
                    dto.dProporcion = DBNullToNotNull.GetDecimal(reader, i++);
                    ListaRetorno.Add(dto);
                    iResultados++;
                }
                return ListaRetorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC : " + Query + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Método para actualizar la marca de sincronia sync
        /// </summary>
        public Boolean UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC(Pca_ControlFrutasMinutaDesarrolladaDto dto)
        {
            string Query = "";
            try
            {
                // Only the control id and the four location keys are sent; fruit, detail and
                // proportion in the DTO are ignored.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveControlFrutasMinutaDesarrollada", SqlDbType.Int, dto.iCveControlFrutasMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));
                ;
                // Calling ToString on each string field needs all four location keys to be
                // non-null; a null one throws NullReferenceException before the procedure runs,
                // and that is not caught here.
                Query = "usp_UpdateSyncPca_ControlFrutasMinutaDesarrollada " +
                " @p_iCveControlFrutasMinutaDesarrollada = " + dto.iCveControlFrutasMinutaDesarrollada.ToString() +
                " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() +
                " @p_CveDelegacion = " + dto.CveDelegacion.ToString() +
                " @p_CveEsquema = " + dto.CveEsquema.ToString() +
                " @p_CveLocalidad = " + dto.CveLocalidad.ToString();
                Boolean iResultados = false;

                // The row count is not checked: the method returns true whenever ExecuteNonQuery
                // completes, even if it matched no rows, and reports failure only by throwing.
                int res = (int)sqlCommand.ExecuteNonQuery();
                iResultados = true;

                return iResultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC : " + Query + " | Error: " + ex.Message);
                // Callers get a plain Exception whose message repeats the logged text, including
                // the parameter values.
                throw new Exception("Pca_ControlFrutasMinutaDesarrolladaDao - UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC : " + Query + " | Error: " + ex.Message);
            }
        }

        #endregion

        #region ABASTO TABLET RDS

        public List<Pca_ControlFrutasMinutaDesarrolladaDto> SEARCH_CONTROL_FRUTAS_MINUTA_DESARROLLADA(int iCveMinutaDesarrollada)
        {
            string Query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MINUTAS_RDS_CON_FRUTAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Takes the parameter overload without an explicit SqlDbType, unlike the sync
                // update.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                Query = "usp_Pca_ReadFrutasAguaPlatilloByMinutaRds" +
                    "@p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString();
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                List<Pca_ControlFrutasMinutaDesarrolladaDto> dtoList = new List<Pca_ControlFrutasMinutaDesarrolladaDto>();
                while (sqlDataReader.Read())
                {
                    // Only the dish id, meal time id, fruit id and fruit name are filled; every
                    // other field of the DTO and its nested DTOs keeps its default.
                    Pca_ControlFrutasMinutaDesarrolladaDto dto = new Pca_ControlFrutasMinutaDesarrolladaDto
                    {
                        Pca_MinutaDesarrollada_DetalleDto = new Pca_MinutaDesarrollada_DetalleDto
                        {
                            iCveCatPlatillo = Convert.ToInt32(DBNull.Value.Equals(sqlDataReader["CveCatPlatillo"]) ? 0 : Convert.ToInt32(sqlDataReader["CveCatPlatillo"])),
                            iCveHorarioAlimentacion = DBNull.Value.Equals(sqlDataReader["CveHorarioAlimentacion"]) ? (int?)null : Convert.ToInt32(sqlDataReader["CveHorarioAlimentacion"]),
                        },
                        iCveCatFrutas = Convert.ToInt32(sqlDataReader["CveCatFruta"]),
                        Pca_CatFrutasDto = new Pca_CatFrutasDto
                        {
                            cDescripcion = Convert.ToString(sqlDataReader["NombreFruta"]),
                        }
                    };

                    dtoList.Add(dto);
                }
                // Reached only after all rows are read; the reader is closed before the list is
                // returned.
                sqlDataReader.Close();
                return dtoList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - SEARCH_FRUTAS_ASIGNADAS_MINUTA_DESARROLLADA : " + Query + " | Error: " + ex.Message);
                // Only the message is kept in the new exception; the logged text has the procedure
                // name and argument.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// The minuta id is a long here, while the search method takes an int.
        /// </summary>
        public bool INSERT_CONTROL_FRUTAS_MINUTA_DESARROLLADA(long iCveMinutaDesarollada, int tipoPlatillo, int iCveHorarioAlimentacion, int iCveCatFruta)
        {
            string Query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SET_FRUTAS_AGUA_PLATILLO_MINUTA_RDS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoPlatillo", tipoPlatillo));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatFruta", iCveCatFruta));
                // Log text only, with comma-separated arguments; the values actually sent are the
                // parameters added above.
                Query = "usp_Pca_GeneraAsignacionFrutasAguaPlatillo "+
                    "@p_iCveMinutaDesarrollada = " + iCveMinutaDesarollada.ToString() + ", " +
                    "@p_iTipoPlatillo = " + tipoPlatillo.ToString() + ", " +
                    "@p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion.ToString() + ", " +
                    "@p_iCveCatFruta = " + iCveCatFruta.ToString();
                sqlCommand.ExecuteNonQuery();
                // Returns true whenever the procedure finishes; what it inserted or changed is not
                // read back.
                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_ControlFrutasMinutaDesarrolladaDao - INSERT_CONTROL_FRUTAS_MINUTA_DESARROLLADA : " + Query + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        #endregion
    }
}
