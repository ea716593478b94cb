/*
 * Loads feeding-schedule lists from three stored procedures on the caller's connection and
 * transaction, mapping columns by name into Pca_HorarioAlimentacionDto. The first takes no
 * argument and fills only the schedule key. The second takes a dietary-regimen key and adds
 * minimum and maximum kilocalories and the meal-time description. The third takes a minuta key and
 * a regimen key and adds only the description. Each returns an empty list when no rows come back,
 * and on a SqlException it logs its call text with the error and throws a plain Exception carrying
 * the message.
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
    public class Pca_HorarioAlimentacionDao:AbstractDao
    {
        #region "Constructor"
        /// <summary>
        /// Passes the caller's connection and transaction to AbstractDao, which GetNewCommand uses
        /// for every command in this class.
        /// </summary>
        public Pca_HorarioAlimentacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion

        #region "StoreProcedures"
        private const string SP_READ_HORARIOS_ALIMENTACION_VALIDOS = "usp_Pca_ReadHorariosAlimentacionValidos";
        private const string SP_READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION = "usp_Pca_ReadHorariosIntercambioTA";
        private const string SP_READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES = "usp_Pca_SearchTiemposAlimentacionRegAndMinDes";
        #endregion

        /// <summary>
        /// Only iCveHorarioAlimentacion is set on each returned item; every other field is left
        /// unset.
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> READ_HORARIOS_ALIMENTACION_VALIDOS()
        {
            string SQL = String.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_HORARIOS_ALIMENTACION_VALIDOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                SQL = SP_READ_HORARIOS_ALIMENTACION_VALIDOS;

                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<Pca_HorarioAlimentacionDto> lHorarioAlimentacion = new List<Pca_HorarioAlimentacionDto>();

                while (dr.Read())
                {
                    Pca_HorarioAlimentacionDto item = new Pca_HorarioAlimentacionDto
                    {
                        iCveHorarioAlimentacion = Convert.ToInt16(dr["iCveHorarioAlimentacion"])
                    };
                    lHorarioAlimentacion.Add(item);
                }

                dr.Close();
                return lHorarioAlimentacion;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - READ_HORARIOS_ALIMENTACION_VALIDOS  : " + SQL + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns schedules for the given regimen, each with its kilocalorie range and a nested
        /// meal-time DTO that holds only the description.
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION(int iCveCatRegimenAlimenticio)
        { 
              string SQL = String.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The regimen key is sent through the overload that takes an explicit
                // SqlDbType.Int.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", SqlDbType.Int, iCveCatRegimenAlimenticio));
                SQL = "usp_Pca_ReadHorariosIntercambioTA  @p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio;

                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<Pca_HorarioAlimentacionDto> lHorarioAlimentacion = new List<Pca_HorarioAlimentacionDto>();

                while (dr.Read())
                {
                    Pca_HorarioAlimentacionDto item = new Pca_HorarioAlimentacionDto
                    {
                        iCveHorarioAlimentacion = Convert.ToInt32(dr["iCveHorarioAlimentacion"]),
                        iKilocaloriasMinimo = Convert.ToInt32(dr["iKilocaloriasMinimo"]),
                        iKilocaloriasMaximo = Convert.ToInt32(dr["iKilocaloriasMaximo"]),
                        Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto
                        {
                            cDescripcion= Convert.ToString(dr["cDescripcion"])
                        }
                    };
                    lHorarioAlimentacion.Add(item);
                }

                dr.Close();
                return lHorarioAlimentacion;
            }

            catch (SqlException ex)
            {
                // The log label is READ_HORARIOS_INTERCAMBIO_TA, shorter than the method name, so
                // that text is what to search for in the log.
                CommonLogger.EscribeLog(this.GetType().Name + " - READ_HORARIOS_INTERCAMBIO_TA : " + SQL + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns the schedules matching both a minuta key and a regimen key, each carrying the
        /// schedule key and the meal-time description only.
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES
        (
            int iCveMinutaDesarrollada
            ,int iCveCatRegimenAlimenticio
        )        
        {
            string SQL = String.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Both parameters use the overload without an explicit SqlDbType, unlike the
                // Int-typed regimen parameter in the previous method.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));
                SQL = "usp_Pca_SearchTiemposAlimentacionRegAndMinDes   @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada + ", @p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio;

                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<Pca_HorarioAlimentacionDto> lHorarioAlimentacion = new List<Pca_HorarioAlimentacionDto>();

                while (dr.Read())
                {
                    // The kilocalorie fields are not read here and stay unset on each item.
                    Pca_HorarioAlimentacionDto item = new Pca_HorarioAlimentacionDto
                    {
                        iCveHorarioAlimentacion = Convert.ToInt32(dr["iCveHorarioAlimentacion"]),
                        Pca_CatTiempoAlimentacionDto = new Pca_CatTiempoAlimentacionDto
                        {
                            cDescripcion = Convert.ToString(dr["cDescripcion"])
                        }
                    };
                    lHorarioAlimentacion.Add(item);
                }

                // The reader is closed after the last row, before the list is returned.
                dr.Close();
                return lHorarioAlimentacion;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES : " + SQL + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }
    }
}
