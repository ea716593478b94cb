/*
 * Runs three stored procedures for a date range and maps their rows, by column position, into
 * lists of DTOs or a flag. Genera_Conteo reads two result sets from one call: a dated list, which
 * starts with four row and day columns, and a census list that has only the same 38 decimal
 * columns. GeneraConcentradoRpt reads only the dated layout, and ValidarEjecución reads a single
 * scalar. Each method builds its command through the base class, which holds the connection and
 * transaction given to the constructor. Each one stores a readable call text in sQuery, and on a
 * SqlException it logs that text with the error and rethrows.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using System.Data;
using BELDETOR.Dto;

namespace BELDETOR.Dao.Placa
{
    public class ConteosPlacaDao : AbstractDao
    {
        /// <summary>
        /// Stored-procedure names passed to GetNewCommand; they are private instance fields rather
        /// than constants, so nothing outside this class reads them.
        /// </summary>
        private string SP_GEN_CONCENTRADO = "usp_ConteoPlaca";
        private string SP_VELIDA_EJECUCION = "usp_Pca_ValidaConcentrado";
        private string SP_REPORTE_CONCENTRADO = "usp_CreateReportConcentradoRac";

        /// <summary>
        /// The connection and transaction go to AbstractDao, and every command in this class is
        /// created from that base through GetNewCommand.
        /// </summary>
        public ConteosPlacaDao(SqlConnection sqlconnection, SqlTransaction sqltransaction)
            : base(sqlconnection, sqltransaction)
        {
        }

        /// <summary>
        /// Executes the count procedure once and fills two lists from its two result sets, in
        /// order: first listConcentrado, then listCenso.
        /// </summary>
        public ConteosPlacaDto Genera_Conteo(tbl_Pca_ConcentradoRacionesDto dto)
        {
            
            // Declared before the try so the catch can log it; if the failure happens before the
            // parameters are added, the log shows an empty call text.
            string sQuery = "";
            try
            {
                ConteosPlacaDto ConteoPlaca = new ConteosPlacaDto();
                SqlCommand cmdConteoPlaca = GetNewCommand(SP_GEN_CONCENTRADO);
                cmdConteoPlaca.CommandType = CommandType.StoredProcedure;

                // Both dates are sent as typed DateTime parameters; the string built below is
                // never executed.
                cmdConteoPlaca.Parameters.Add(NewInputParameter("@p_dFechIni", SqlDbType.DateTime, dto.dFechaInicio));
                cmdConteoPlaca.Parameters.Add(NewInputParameter("@p_dFechFin", SqlDbType.DateTime, dto.dFechaFin));
                // Text for the error log only, using each date's default ToString format.
                sQuery = SP_GEN_CONCENTRADO + " @p_dFechIni =" + dto.dFechaInicio.ToString() + ", @p_dFechFin=" + dto.dFechaFin.ToString();
                // A timeout of 0 lets the command wait without limit, so a long run over a wide
                // range is not cut off by the default timeout.
                cmdConteoPlaca.CommandTimeout = 0;
                // The reader stays open across both result sets, and this method closes it only
                // after the second list is built.
                SqlDataReader dr = cmdConteoPlaca.ExecuteReader();

                List<Pca_ConcentradoRacExtendedDto> list = new List<Pca_ConcentradoRacExtendedDto>();
                while (dr.Read())
                {
                    // Reset for every row, because each field is read by ordinal position. The
                    // procedure's column order must match the order of these assignments exactly,
                    // and one inserted column would shift every later field.
                    int Column = 0;
                    Pca_ConcentradoRacExtendedDto info = new Pca_ConcentradoRacExtendedDto();
                    // Columns 0 to 3 hold the row id, day number, day text and date; the decimal
                    // fields start at column 4.
                    info.iIdRenglon = DBNullToNotNull.GetInt(dr, Column++);
                    info.iDia = DBNullToNotNull.GetInt(dr, Column++);
                    info.sDia = DBNullToNotNull.GetString(dr, Column++);
                    info.dFecha = DBNullToNotNull.GetDateTime(dr, Column++);
                    info.nLac1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nLac2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    // Worked index: nLac1 and nLac2 take columns 4 and 5, and groups 1 to 3 take
                    // five columns each (6 to 20), so nDes4 is read from column 21.
                    info.nDes4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    // Only groups 4, 5 and 6 carry the two extra Colr columns, so each of them
                    // spans seven columns instead of five.
                    info.nColr4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr4_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr5_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    // The last column read in the first set is index 41, so this result set must
                    // have at least 42 columns.
                    info.nColr6_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    list.Add(info);
                }
                // An empty first result set leaves listConcentrado as an empty list, not null.
                ConteoPlaca.listConcentrado = list;

                // Moves the reader to the second result set; it must come after the first loop has
                // consumed every row.
                dr.NextResult();
                List<Pca_CensoExtendedDto> list2 = new List<Pca_CensoExtendedDto>();
                while (dr.Read())
                {
                    // The second set has no row, day or date columns, so its indices are four
                    // lower than in the first set; for example, nDes4 is read here from column 17.
                    int Column = 0;
                    Pca_CensoExtendedDto info = new Pca_CensoExtendedDto();
                    // nLac1 is column 0 of the census set, and the 38 decimals end at column 37.
                    info.nLac1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nLac2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr4_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr5_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr6_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    list2.Add(info);
                }
                // An empty census set gives an empty listCenso.
                ConteoPlaca.listCenso = list2;

                // The reader is closed before returning so the shared connection can run its next
                // command.
                dr.Close();
                
               return ConteoPlaca;
            }
            catch (SqlException ex)
            {
                // Escribir el error
                CommonLogger.EscribeLog("ConcentradoRacionesDao - Genera_Conteo : " + sQuery + " | Error: " + ex.Message);
                // Only SqlException is caught and logged; other exceptions, such as a cast error
                // in the mapping, pass up without a log entry.
                throw ex;
            }
            
        }
  
        /// <summary>
        /// Función para consultar si es posible hacer el grid de Conteo de Placa
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool ValidarEjecución(tbl_Pca_ConcentradoRacionesDto dto)
        {
            // False is the starting value, but it is overwritten by the scalar result before the
            // method returns.
            bool bExtiste = false;
            string sQuery = "";
            try
            {
                SqlCommand cmdConteoPlaca = GetNewCommand(SP_VELIDA_EJECUCION);
                cmdConteoPlaca.CommandType = CommandType.StoredProcedure;

                // Unlike the other two methods, this one sends no start date.
                cmdConteoPlaca.Parameters.Add(NewInputParameter("@p_dFechFin", SqlDbType.DateTime, dto.dFechaFin));
                // The null-conditional call leaves the date part of the log text empty when
                // dFechaFin has no value.
                sQuery = SP_VELIDA_EJECUCION + " @p_dFechFin=" + dto.dFechaFin?.ToShortDateString();
                // ExecuteScalar returns the first column of the first row. Convert.ToBoolean turns
                // a null (no rows) into false and any nonzero number into true, so 1 gives true
                // and 0 gives false. A DBNull value raises InvalidCastException, which the
                // SqlException catch does not handle.
                bExtiste = Convert.ToBoolean(cmdConteoPlaca.ExecuteScalar());
                return bExtiste;
            }
            catch (SqlException ex)
            {
                // Escribir el error
                CommonLogger.EscribeLog("ConcentradoRacionesDao - ValidarEjecución : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Genera el Concentrado que se cargara el reporte que concentra los ingredientes
        /// </summary>
        /// <param name="dto"></param>
        public List<Pca_ConcentradoRacExtendedDto> GeneraConcentradoRpt(tbl_Pca_ConcentradoRacionesDto dto)
        {
            // Stays empty in the log if the failure comes before the call text is built.
            string sQuery = "";
            try
            {
                List<Pca_ConcentradoRacExtendedDto> MenuPlaneaciones = new List<Pca_ConcentradoRacExtendedDto>();
                SqlCommand cmdConteoPlaca = GetNewCommand(SP_REPORTE_CONCENTRADO);
                cmdConteoPlaca.CommandType = CommandType.StoredProcedure;

                cmdConteoPlaca.Parameters.Add(NewInputParameter("@p_dFechIni", SqlDbType.DateTime, dto.dFechaInicio));
                cmdConteoPlaca.Parameters.Add(NewInputParameter("@p_dFechFin", SqlDbType.DateTime, dto.dFechaFin));
                sQuery = SP_REPORTE_CONCENTRADO + " @p_dFechIni =" + dto.dFechaInicio.ToString() + ", @p_dFechFin=" + dto.dFechaFin.ToString();
                // No timeout, as in Genera_Conteo, so a long report is not cut off.
                cmdConteoPlaca.CommandTimeout = 0;
                SqlDataReader dr = cmdConteoPlaca.ExecuteReader();

                // Each row becomes one DTO, and an empty result gives an empty list.
                while (dr.Read())
                {
                    // The columns are positional here as well, so a change to the procedure's
                    // column order must be mirrored in this loop and in the first loop of
                    // Genera_Conteo.
                    int Column = 0;
                    Pca_ConcentradoRacExtendedDto info = new Pca_ConcentradoRacExtendedDto();
                    // Columns 0 to 3 are the row id, day, day text and date, and the decimals
                    // follow from column 4.
                    info.iIdRenglon = DBNullToNotNull.GetInt(dr, Column++);
                    info.iDia = DBNullToNotNull.GetInt(dr, Column++);
                    info.sDia = DBNullToNotNull.GetString(dr, Column++);
                    info.dFecha = DBNullToNotNull.GetDateTime(dr, Column++);
                    info.nLac1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nLac2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer1 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer3 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr4 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr4_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr5 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr5_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nDes6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCold6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nCom6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColv6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nMer6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr6 = DBNullToNotNull.GetDecimal(dr, Column++);
                    info.nColr6_2 = DBNullToNotNull.GetDecimal(dr, Column++);
                    MenuPlaneaciones.Add(info);
                }
                // Closed before returning so the connection is free for the next command in the
                // same transaction.
                dr.Close();
                return MenuPlaneaciones;
            }
            catch (SqlException ex)
            {
                // Escribir el error
                CommonLogger.EscribeLog("ConcentradoRacionesDao - GeneraConcentradoRpt : " + sQuery + " | Error: " + ex.Message);
                // The logged text names the procedure and both dates before the exception is
                // rethrown to the caller.
                throw ex;
            }
        }
       
    }
}
