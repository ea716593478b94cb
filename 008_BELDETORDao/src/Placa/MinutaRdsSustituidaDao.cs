/*
 * Runs one stored procedure and maps each row it returns into a detail DTO, returning all rows as
 * a list. The two public methods differ only in the parameters they send. One sends the caller's
 * query mode and application date, and the other fixes the mode at 2 and sends an empty date text.
 * Both send the caller's concentrado key, build the command through base-class helpers, read every
 * row, close the reader and return the list. On a SqlException each logs a text rendering of the
 * call and rethrows it.
 */
using BELDETOR.Dto.Placa;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using static BELDETOR.Dao.AbstractDao;

namespace BELDETOR.Dao.Placa
{
    public class MinutaRdsSustituidaDao : AbstractDao
    {
        /// <summary>
        /// Both search methods call this one procedure, so any change to its parameter list or
        /// result columns affects both of them.
        /// </summary>
        private const string SP_SEARCH_MINUTAS_SUSTITUIDAS_RDS_DETALLE = "usp_Pca_ReadMinutasSustituidasRdsDetalle";

        /// <summary>
        /// The connection and transaction are handed straight to the base class; this class keeps
        /// no state of its own.
        /// </summary>
        public MinutaRdsSustituidaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) :
                       base(sqlConnection, sqlTransaction)
        {
        }
        /// <summary>
        /// Passes all three values from the dto to the procedure and returns one DTO per result
        /// row, or an empty list when the procedure returns no rows.
        /// </summary>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> SEARCH_MINUTA_SUSTITUIDA_RDS_DETALLE_BY_FECHA_APLICACION(
                tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // Holds a readable copy of the call for the error log only; it is never executed. If a
            // SqlException occurs before it is assigned, the log shows an empty command.
            String cComandoEjecutable = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MINUTAS_SUSTITUIDAS_RDS_DETALLE);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", dto.iTipoConsulta));
                // dFechaAplicacion must have a value, since .Value throws
                // InvalidOperationException when it is null. The date is sent as text, not as a
                // DateTime: .Date sets the time to midnight, and ToString() uses the current
                // culture's default format, so the text includes a 00:00:00 style time part.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cFechaAplicacion", dto.dFechaAplicacion.Value.Date.ToString()));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", dto.iCveConcentradoRaciones));
                // Built after the parameters and before ExecuteReader so that it is ready if the
                // execution itself fails. It repeats the same date text that was sent.
                cComandoEjecutable = "usp_Pca_ReadMinutasSustituidasRdsDetalle @p_iTipoConsulta = "
                    + dto.iTipoConsulta +
                    ", @p_cFechaAplicacion = " + dto.dFechaAplicacion.Value.Date.ToString() +
                    ", @p_iCveConcentradoRaciones = " + dto.iCveConcentradoRaciones;
                // Rows are consumed forward only, and each row becomes one list entry in the order
                // the procedure returns them.
                SqlDataReader reader = sqlCommand.ExecuteReader();
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> list = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();
                while (reader.Read())
                {
                    // Nullable columns are checked against DBNull and become null.
                    // CveMinutaDesarrollada and TotalIngrediente are converted without a check, so
                    // a null in either raises InvalidCastException. Text columns go through
                    // Convert.ToString, which turns DBNull into an empty string rather than null.
                    // This mapping is duplicated in the second method, so a column change must be
                    // made in both.
                    var row = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iCveMinutaDesarrollada = Convert.ToInt64(reader["CveMinutaDesarrollada"]),
                        iNumeroMinuta = DBNull.Value.Equals(reader["NumeroMinuta"]) ?
                                        (int?)null : Convert.ToInt32(reader["NumeroMinuta"]),
                        dFechaElaboracion = DBNull.Value.Equals(reader["FechaElaboracion"]) ?
                                        (DateTime?)null : Convert.ToDateTime(reader["FechaElaboracion"]),
                        dFechaAplicacion = DBNull.Value.Equals(reader["FechaAplicacion"]) ?
                                        (DateTime?)null : Convert.ToDateTime(reader["FechaAplicacion"]),
                        iCveCatRegimenAlimenticio = DBNull.Value.Equals(reader["CveRegimenAlimenticio"]) ?
                                        (short?)null : Convert.ToInt16(reader["CveRegimenAlimenticio"]),
                        cNombreRegimemAlimenticio = Convert.ToString(reader["NombreRegimenAlimenticio"]),
                        iCveCatPlatillo = DBNull.Value.Equals(reader["CvePlatillo"]) ?
                                        (int?)null : Convert.ToInt32(reader["CvePlatillo"]),
                        cNombrePlatillo = Convert.ToString(reader["NombrePlatillo"]),
                        iCveIngrediente = DBNull.Value.Equals(reader["CveIngrediente"]) ?
                                        (int?)null : Convert.ToInt32(reader["CveIngrediente"]),
                        iCveCatIngredienteSustitucion = DBNull.Value.Equals(reader["CveCatIngredienteSustitucion"]) ?
                                        (int?)null : Convert.ToInt32(reader["CveCatIngredienteSustitucion"]),
                        cNombreIngrediente = Convert.ToString(reader["NombreIngrediente"]),
                        cNombreIngredienteSustituido = Convert.ToString(reader["NombreIngredienteSustituido"]),
                        iCveCatTiempoAlimentacion = DBNull.Value.Equals(reader["CveCatTiempoAlimentacion"]) ?
                                        (short?)null : Convert.ToInt16(reader["CveCatTiempoAlimentacion"]),
                        cNombreTiempoAlimentacion = Convert.ToString(reader["NombreTiempoAlimentacion"]),
                        iAsistentes = DBNull.Value.Equals(reader["Asistentes"]) ?
                                        (int?)null : Convert.ToInt32(reader["Asistentes"]),
                        dTotalIngrediente = Convert.ToDecimal(reader["TotalIngrediente"]),
                        cUnidadMedida = Convert.ToString(reader["UnidadMedida"]),
                        cClasificacionReporteMinuta = Convert.ToString(reader["ClasificacionReporte"]),
                        cClaveCBA = Convert.ToString(reader["ClaveCBA"]),
                        bFrutaAsignada = DBNull.Value.Equals(reader["EstadoFrutaAsignada"]) ?
                                        (bool?)null : Convert.ToBoolean(reader["EstadoFrutaAsignada"]),
                        iCveHorarioAlimentacion = DBNull.Value.Equals(reader["HorarioAlimentacion"]) ?
                                        (int?)null : Convert.ToInt32(reader["HorarioAlimentacion"]),
                        cHoraProgramada = Convert.ToString(reader["HoraProgramada"])
                    };
                    list.Add(row);
                }
                // The reader is closed before returning, after every row has been read.
                reader.Close();
                return list;

            }
            catch (SqlException e)
            {
                // Only SqlException is caught and logged. A conversion error from the row mapping
                // propagates without this log entry.
                Framework.Logger.CommonLogger.EscribeLog(
                    "MinutaRdsSustituidaDao - SEARCH_MINUTA_SUSTITUIDA_RDS_DETALLE_BY_FECHA_APLICACION : " +
                                    cComandoEjecutable + " | Error: " + e.Message);
                // The exception is rethrown after logging, so callers still see the failure and
                // decide whether to roll back.
                throw e;
            }
        }

        /// <summary>
        /// Calls the same procedure as the date search but takes only iCveConcentradoRaciones from
        /// the dto. Its iTipoConsulta and dFechaAplicacion are ignored, so a null date is not a
        /// problem here.
        /// </summary>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> SEARCH_MINUTAS_SUSTITUIDAS_RDS_DETALLE_BY_CLAVE_CONCENTRADO_RACIONES(
                tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // Serves only as log text, as in the date search.
            String cComandoEjecutable = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MINUTAS_SUSTITUIDAS_RDS_DETALLE);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                // The query mode is fixed at 2 here instead of being read from the dto.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 2));
                // An empty text is sent in place of a date, so this call does not depend on any
                // date value.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cFechaAplicacion", ""));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", dto.iCveConcentradoRaciones));
                // Mirrors the fixed mode and the empty date text exactly as they were sent, so the
                // logged call matches what ran.
                cComandoEjecutable = "usp_Pca_ReadMinutasSustituidasRdsDetalle @p_iTipoConsulta = 2"
                    + ", @p_cFechaAplicacion = ''" +
                    ", @p_iCveConcentradoRaciones = " + dto.iCveConcentradoRaciones;
                SqlDataReader reader = sqlCommand.ExecuteReader();
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> list = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();
                while (reader.Read())
                {
                    // The column-to-property mapping matches the date search line for line, with
                    // the same DBNull handling and the same two unchecked columns.
                    var row = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto()
                    {
                        iCveMinutaDesarrollada = Convert.ToInt64(reader["CveMinutaDesarrollada"]),
                        iNumeroMinuta = DBNull.Value.Equals(reader["NumeroMinuta"]) ?
                                        (int?)null : Convert.ToInt32(reader["NumeroMinuta"]),
                        dFechaElaboracion = DBNull.Value.Equals(reader["FechaElaboracion"]) ?
                                        (DateTime?)null : Convert.ToDateTime(reader["FechaElaboracion"]),
                        dFechaAplicacion = DBNull.Value.Equals(reader["FechaAplicacion"]) ?
                                        (DateTime?)null : Convert.ToDateTime(reader["FechaAplicacion"]),
                        iCveCatRegimenAlimenticio = DBNull.Value.Equals(reader["CveRegimenAlimenticio"]) ?
                                        (short?)null : Convert.ToInt16(reader["CveRegimenAlimenticio"]),
                        cNombreRegimemAlimenticio = Convert.ToString(reader["NombreRegimenAlimenticio"]),
                        iCveCatPlatillo = DBNull.Value.Equals(reader["CvePlatillo"]) ?
                                        (int?)null : Convert.ToInt32(reader["CvePlatillo"]),
                        cNombrePlatillo = Convert.ToString(reader["NombrePlatillo"]),
                        iCveIngrediente = DBNull.Value.Equals(reader["CveIngrediente"]) ?
                                        (int?)null : Convert.ToInt32(reader["CveIngrediente"]),
                        iCveCatIngredienteSustitucion = DBNull.Value.Equals(reader["CveCatIngredienteSustitucion"]) ?
                                        (int?)null : Convert.ToInt32(reader["CveCatIngredienteSustitucion"]),
                        cNombreIngrediente = Convert.ToString(reader["NombreIngrediente"]),
                        cNombreIngredienteSustituido = Convert.ToString(reader["NombreIngredienteSustituido"]),
                        iCveCatTiempoAlimentacion = DBNull.Value.Equals(reader["CveCatTiempoAlimentacion"]) ?
                                        (short?)null : Convert.ToInt16(reader["CveCatTiempoAlimentacion"]),
                        cNombreTiempoAlimentacion = Convert.ToString(reader["NombreTiempoAlimentacion"]),
                        iAsistentes = DBNull.Value.Equals(reader["Asistentes"]) ?
                                        (int?)null : Convert.ToInt32(reader["Asistentes"]),
                        dTotalIngrediente = Convert.ToDecimal(reader["TotalIngrediente"]),
                        cUnidadMedida = Convert.ToString(reader["UnidadMedida"]),
                        cClasificacionReporteMinuta = Convert.ToString(reader["ClasificacionReporte"]),
                        cClaveCBA = Convert.ToString(reader["ClaveCBA"]),
                        bFrutaAsignada = DBNull.Value.Equals(reader["EstadoFrutaAsignada"]) ?
                                        (bool?)null : Convert.ToBoolean(reader["EstadoFrutaAsignada"]),
                        iCveHorarioAlimentacion = DBNull.Value.Equals(reader["HorarioAlimentacion"]) ?
                                        (int?)null : Convert.ToInt32(reader["HorarioAlimentacion"]),
                        cHoraProgramada = Convert.ToString(reader["HoraProgramada"])
                    };
                    list.Add(row);
                }
                // Closed only after the last row has been added, before the list is returned.
                reader.Close();
                return list;

            }
            catch (SqlException e)
            {
                // The log prefix names this method, which tells its entries apart from the date
                // search that calls the same procedure.
                Framework.Logger.CommonLogger.EscribeLog(
                    "MinutaRdsSustituidaDao - SEARCH_MINUTAS_SUSTITUIDAS_RDS_DETALLE_BY_CLAVE_CONCENTRADO_RACIONES : " +
                                    cComandoEjecutable + " | Error: " + e.Message);
                // Rethrown after logging, as in the date search.
                throw e;
            }
        }
    }
}
