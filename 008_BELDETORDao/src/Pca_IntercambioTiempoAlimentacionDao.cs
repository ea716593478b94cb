/*
 * Reads and changes meal-time exchanges (intercambios de tiempo de alimentación) through stored
 * procedures. The connection and transaction given to the constructor are passed on to
 * AbstractDao. One method lists, for a diet regime, the exchanges of the current plan, reading
 * columns by name into nested DTOs. Another performs one exchange for a menu, a meal schedule and
 * a menu sequence number. The synchronisation pair reads all rows by column position and sends one
 * DTO's key and location codes back. Every method logs a readable call string on SqlException and
 * then throws a plain Exception.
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
    public class Pca_IntercambioTiempoAlimentacionDao : AbstractDao
    {

        /// <summary>
        /// Three of the methods log these procedure names as repeated literals. Only the sync read
        /// logs the constant itself.
        /// </summary>
        private const String SP_SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL = "usp_Pca_SearchIntercambiosTAPlanActual";
        private const String SP_INTERCAMBIAR_TA = "usp_Pca_IntercambiarTA";

        private const String SP_SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC = "usp_ReadSyncPca_IntercambioTiempoAlimentacion";
        private const String SP_UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC = "usp_UpdateSyncPca_IntercambioTiempoAlimentacion";

        public Pca_IntercambioTiempoAlimentacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Returns one DTO per row for the given regime; no rows gives an empty list. Values are
        /// read by column name, so column order does not matter. The names iCveMinutaDesarrollada,
        /// iNumeroMinuta, iCveHorarioAlimentacion, cDescripcion and iConsecutivo must match the
        /// procedure's output exactly.
        /// </summary>
        public List<Pca_IntercambioTiempoAlimentacionDto> SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL(int iCveCatRegimenAlimenticio)
        {
            string execString = "";
            try
            {
                SqlCommand sqlComm = GetNewCommand(SP_SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL);
                sqlComm.CommandType = CommandType.StoredProcedure;

                //Parameters
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));

                execString = "usp_Pca_SearchIntercambiosTAPlanActual "
                + "@p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio;

                SqlDataReader sqlDtr = sqlComm.ExecuteReader();

                List<Pca_IntercambioTiempoAlimentacionDto> IntercambiosList = new List<Pca_IntercambioTiempoAlimentacionDto>();
                while (sqlDtr.Read())
                {
					// The nested DTOs are created only to carry one display field each. These are
					// the menu number, the meal-time description (two levels down, through the
					// schedule) and the menu sequence number. Their other fields keep their
					// default values.
					Pca_IntercambioTiempoAlimentacionDto pca_IntercambioTiempoAlimentacionDto = new Pca_IntercambioTiempoAlimentacionDto()
                    {
						iCveMinutaDesarrollada = DBNullToNotNull.GetInt(sqlDtr, "iCveMinutaDesarrollada"),
						Pca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto()
						{
							iNumeroMinuta = DBNullToNotNull.GetInt(sqlDtr, "iNumeroMinuta")
						},
                        iCveHorarioAlimentacion = DBNullToNotNull.GetInt(sqlDtr, "iCveHorarioAlimentacion"),
                        Pca_HorarioAlimentacionDto = new Pca_HorarioAlimentacionDto()
                        {
                            Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto()
                            {
                                cDescripcion = DBNullToNotNull.GetString(sqlDtr, "cDescripcion")
                            }
                        },
						Pca_MenuDto = new Pca_MenuDto()
						{
							iConsecutivo = DBNullToNotNull.GetInt(sqlDtr, "iConsecutivo")
						}
                    };
                    IntercambiosList.Add(pca_IntercambioTiempoAlimentacionDto);
                }
                sqlDtr.Close();
                return IntercambiosList;

            }
            catch (SqlException sqlexc)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA : " + execString + " | Error: " + sqlexc.Message);
                throw new Exception(sqlexc.Message);
            }
        }

        /// <summary>
        /// Sends the three keys as explicitly typed Int parameters. It returns true whenever the
        /// procedure completes and ignores the affected-row count in result, so the return value
        /// does not show whether any row changed.
        /// </summary>
        public bool INTERCAMBIAR_TA(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion, int iConsecutivo)
        {
            string execString = "";
            try
            {
                SqlCommand sqlComm = GetNewCommand(SP_INTERCAMBIAR_TA);
                sqlComm.CommandType = CommandType.StoredProcedure;

                //Parameters
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, iCveMinutaDesarrollada));
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", SqlDbType.Int, iCveHorarioAlimentacion));
                sqlComm.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, iConsecutivo));

                // For the arguments (5, 2, 3) the logged text is 'usp_Pca_IntercambiarTA
                // @p_iCveMinutaDesarrollada = 5 @p_iCveHorarioAlimentacion = 2 @p_iConsecutivo =
                // 3'.
                execString = "usp_Pca_IntercambiarTA "
                + " @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada
                + " @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion
                + " @p_iConsecutivo = " + iConsecutivo;

                int result = sqlComm.ExecuteNonQuery();

                return true;
            }
            catch (SqlException sqlexc)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - INTERCAMBIAR_TA : " + execString + " | Error: " + sqlexc.Message);
                throw new Exception(sqlexc.Message);
            }
        }


        #region Métodos de Sincrinización

        /// <summary>
        /// Listado de todos los registros de PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC para sincronizacion 
        /// </summary>
        /// <returns>List<Pca_IntercambioTiempoAlimentacionDto></returns>
        public List<Pca_IntercambioTiempoAlimentacionDto> SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC()
        {

            string execString = "";

            try
            {
                SqlCommand sqlComm = GetNewCommand(SP_SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC);
                sqlComm.CommandType = CommandType.StoredProcedure;

                execString = SP_SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC;

                SqlDataReader sqlDtr = sqlComm.ExecuteReader();
                List<Pca_IntercambioTiempoAlimentacionDto> listaPca_IntercambioTiempoAlimentacionDto = new List<Pca_IntercambioTiempoAlimentacionDto>();

                // Columns are taken by position, 0 to 8: key, four location codes, menu, schedule,
                // menu key and exchange date. The last read uses colToRead without incrementing
                // because nothing follows it. A new column must be appended after the date, or
                // every later ordinal shifts.
                while (sqlDtr.Read())
                {
                    Pca_IntercambioTiempoAlimentacionDto Pca_IntercambioTiempoAlimentacionDto = new Pca_IntercambioTiempoAlimentacionDto();
                    Int32 colToRead = 0;

                    Pca_IntercambioTiempoAlimentacionDto.iCveIntercambioTiempoAlimentacion = DBNullToNotNull.GetInt(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.CveNumeroUnidad = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.CveDelegacion = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.CveEsquema = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.CveLocalidad = DBNullToNotNull.GetString(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.iCveMinutaDesarrollada = DBNullToNotNull.GetInt(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.iCveHorarioAlimentacion = DBNullToNotNull.GetInt(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.iCveMenu = DBNullToNotNull.GetInt(sqlDtr, colToRead++);
                    Pca_IntercambioTiempoAlimentacionDto.dFechaIntercambio = DBNullToNotNull.GetDateTime(sqlDtr, colToRead);
                    listaPca_IntercambioTiempoAlimentacionDto.Add(Pca_IntercambioTiempoAlimentacionDto);

                }
                sqlDtr.Close();
                return listaPca_IntercambioTiempoAlimentacionDto;
            }
            catch (SqlException sqlexc)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC : " + execString + " | Error: " + sqlexc.Message);
                throw new Exception(sqlexc.Message);
            }
        }

        /// <summary>
        /// Actualiza un registro en la base de datos o inserta si no existe
        /// </summary>
        /// <param name="dto">The DTO of the database table PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC</param>
        /// <returns>bool</returns>
        public bool UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC(Pca_IntercambioTiempoAlimentacionDto dto)
        {

            string execString = "";

            try
            {

                SqlCommand sqlComm = GetNewCommand(SP_UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC);
                sqlComm.CommandType = CommandType.StoredProcedure;



                /* Parameters */
                sqlComm.Parameters.Add(NewInputParameter("@p_iCveIntercambioTiempoAlimentacion", SqlDbType.Int, dto.iCveIntercambioTiempoAlimentacion));
                // The location codes are sent as SqlDbType.Char, whereas the fruit-control DAO
                // sends the same codes as VarChar. Only the key and these four codes are sent; the
                // menu, schedule, menu key and date are not.
                sqlComm.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.Char, dto.CveNumeroUnidad));
                sqlComm.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.Char, dto.CveDelegacion));
                sqlComm.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.Char, dto.CveEsquema));
                sqlComm.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.Char, dto.CveLocalidad));


                // Null or empty location codes print as the word null, so an empty string also
                // logs as null. For example, unidad '' with delegacion '01' logs
                // '@p_CveNumeroUnidad = null, @p_CveDelegacion = 01'. This affects only the log
                // text; the parameters above are built from the DTO values directly.
                execString = "usp_UpdateSyncPca_IntercambioTiempoAlimentacion "
                + " @p_iCveIntercambioTiempoAlimentacion = " + dto.iCveIntercambioTiempoAlimentacion.ToString()
                + ", @p_CveNumeroUnidad = " + (string.IsNullOrEmpty(dto.CveNumeroUnidad) ? "null" : dto.CveNumeroUnidad)
                + ", @p_CveDelegacion = " + (string.IsNullOrEmpty(dto.CveDelegacion) ? "null" : dto.CveDelegacion)
                + ", @p_CveEsquema = " + (string.IsNullOrEmpty(dto.CveEsquema) ? "null" : dto.CveEsquema)
                + ", @p_CveLocalidad = " + (string.IsNullOrEmpty(dto.CveLocalidad) ? "null" : dto.CveLocalidad)
                ;

                Boolean result = false;
                // Yields true once the call completes, whatever the affected-row count.
                Int32 afectados = sqlComm.ExecuteNonQuery();

                result = true;
                return result;
            }
            catch (SqlException sqlexc)
            {
                CommonLogger.EscribeLog("Pca_IntercambioTiempoAlimentacionDao - UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC : " + execString + " | Error: " + sqlexc.Message);
                // The thrown message repeats the logged text. Callers get the method name and call
                // values, but not the SqlException type or its other details.
                throw new Exception("Pca_IntercambioTiempoAlimentacionDao - UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC : " + execString + " | Error: " + sqlexc.Message);
            }
        }



        #endregion

    }
}
