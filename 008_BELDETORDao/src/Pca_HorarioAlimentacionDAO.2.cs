/*
 * Reads lists of Pca_HorarioAlimentacionDto from three stored procedures. The first takes no
 * inputs and fills only iCveHorarioAlimentacion. The second is filtered by
 * iCveCatRegimenAlimenticio and adds calorie bounds and the description. The third is filtered by
 * a minuta key and that regimen key and returns the key and description. Each method runs on the
 * connection and transaction given to the base class, maps columns by name and returns an empty
 * list when no rows come back. On a SqlException each logs a script string of the call and throws
 * a plain Exception carrying only the message.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_HorarioAlimentacionDao : AbstractDao
    {

        private const string SP_READ_HORARIOS_ALIMENTACION_VALIDOS = "usp_Pca_ReadHorariosAlimentacionValidos";
        private const string SP_READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION = "usp_Pca_ReadHorariosIntercambioTA";
        private const string SP_READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES = "usp_Pca_SearchTiemposAlimentacionRegAndMinDes";



        /// <summary>
        /// The connection and transaction are passed to the base class; this class never opens,
        /// commits or closes them.
        /// </summary>
        public Pca_HorarioAlimentacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        : base(sqlConnection, sqlTransaction)
        {
        }

        public List<Pca_HorarioAlimentacionDto> READ_HORARIOS_ALIMENTACION_VALIDOS()
        {
            string script = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_READ_HORARIOS_ALIMENTACION_VALIDOS);
                command.CommandType = CommandType.StoredProcedure;
                script = SP_READ_HORARIOS_ALIMENTACION_VALIDOS;

                SqlDataReader dataReader = command.ExecuteReader();

                List<Pca_HorarioAlimentacionDto> listHorarios = new List<Pca_HorarioAlimentacionDto>();
                while (dataReader.Read())
                {
                    Pca_HorarioAlimentacionDto dto = new Pca_HorarioAlimentacionDto();
                    // The value is narrowed through Convert.ToInt16 before widening to int, so a
                    // key outside -32768 to 32767 throws OverflowException. That is not a
                    // SqlException, so it escapes unlogged.
                    dto.iCveHorarioAlimentacion = (int)Convert.ToInt16(dataReader["iCveHorarioAlimentacion"]);

                    listHorarios.Add(dto);
                }
                dataReader.Close();
                return listHorarios;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_HorarioAlimentacionDao - " + "READ_HORARIOS_ALIMENTACION_VALIDOS" + "  : " + script + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }


        }


        /// <summary>
        /// Each row also gets a new Pca_CatTiempoAlimentacionDto holding only cDescripcion, and the
        /// rest of that object keeps its defaults.
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION(int iCveCatRegimenAlimenticio)
        {
            string script = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", SqlDbType.Int, iCveCatRegimenAlimenticio));
                script = "usp_Pca_ReadHorariosIntercambioTA  @p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio.ToString();
                SqlDataReader dataReader = command.ExecuteReader();

                List<Pca_HorarioAlimentacionDto> listHorarios = new List<Pca_HorarioAlimentacionDto>();
                while (dataReader.Read())
                {
                    Pca_HorarioAlimentacionDto dto = new Pca_HorarioAlimentacionDto();
                    dto.iCveHorarioAlimentacion = Convert.ToInt32(dataReader["iCveHorarioAlimentacion"]);
                    // Both calorie bounds must be numeric and non-null, since Convert.ToInt32
                    // throws on DBNull.
                    dto.iKilocaloriasMinimo = Convert.ToInt32(dataReader["iKilocaloriasMinimo"]);
                    dto.iKilocaloriasMaximo = Convert.ToInt32(dataReader["iKilocaloriasMaximo"]);

                    Pca_CatTiempoAlimentacionDto catTA = new Pca_CatTiempoAlimentacionDto();
                    catTA.cDescripcion = Convert.ToString(dataReader["cDescripcion"]);
                    dto.Pca_CatTiempoAlimentacionDto = catTA;
                    listHorarios.Add(dto);
                }
                dataReader.Close();
                return listHorarios;
            }
            catch (SqlException e)
            {
                // The log tag is READ_HORARIOS_INTERCAMBIO_TA, shorter than the method name, so a
                // log search must use this spelling.
                CommonLogger.EscribeLog("Pca_HorarioAlimentacionDao - " + "READ_HORARIOS_INTERCAMBIO_TA" + " : " + script + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }


        }


        /// <summary>
        /// Same mapping as the regimen-only read minus the calorie bounds. The minuta key comes
        /// first in both the parameters and the log text.
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES(int iCveMinutaDesarrollada, int iCveCatRegimenAlimenticio)
        {
        string script = "";
            try
            {            
                  

                SqlCommand command = GetNewCommand(SP_READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                command.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));
                script = "usp_Pca_SearchTiemposAlimentacionRegAndMinDes   @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString() 
                    + ", @p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio.ToString();
                SqlDataReader dataReader = command.ExecuteReader();

                List<Pca_HorarioAlimentacionDto> listHorarios = new List<Pca_HorarioAlimentacionDto>();
                while (dataReader.Read())
                {
                    Pca_HorarioAlimentacionDto dto = new Pca_HorarioAlimentacionDto();
                    dto.iCveHorarioAlimentacion = Convert.ToInt32(dataReader["iCveHorarioAlimentacion"]);

                    Pca_CatTiempoAlimentacionDto catTA = new Pca_CatTiempoAlimentacionDto();
                    // Convert.ToString of a DBNull description gives an empty string, so a missing
                    // description shows as empty rather than failing.
                    catTA.cDescripcion = Convert.ToString(dataReader["cDescripcion"]);
                    dto.Pca_CatTiempoAlimentacionDto = catTA;
                    listHorarios.Add(dto);
                }
                dataReader.Close();
                return listHorarios;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_HorarioAlimentacionDao - READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES : " + script + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }
    }
}
