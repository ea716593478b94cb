/*
 * Reads and runs procedures that work on children's evaluation types, keyed either by a month and
 * year or by a child's CURP and room number. Two methods take the same month and year: one returns
 * a child-by-child list with name, room and evaluation type for that period, and the other runs a
 * procedure that records room changes for the period. SEARCH_TIPO_EVALUACION returns the
 * evaluation type codes and descriptions for a given child and room. All three share a connection
 * and transaction supplied by the caller; each logs its SqlException with the call text and then
 * rethrows it.
 */
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using System.Collections.Generic;           
using BELDETOR.Dto.Sistema;

namespace BELDETOR.Dao
{
    public class EvDTipoEvaluacionDao : AbstractDao
    {
        private const string SP_EVALUACION_NINO_CIERRE_MES = "usp_ReadEvDProgramacionNinoExamenCierreMes";
        private const string SP_CREATE_EJECUTA_CAMBIOS_SALA = "usp_CreateSalasNinoCambio";
        private const string SP_SEARCH_TIPO_EVALUACION = "usp_ReadTipoEvaluacionCargaDatos";

        #region Constructor

        public EvDTipoEvaluacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
        #endregion        
        
        #region Métodos Específicos

        /// <summary>
        /// The month and year from the DTO go to the procedure, and each returned row becomes one
        /// DTO in the list. An empty period gives an empty list.
        /// </summary>
        public List<EvDTipoEvaluacionExtendedDto> SEARCH_EVALUACION_NINO_CIERRE_MES(EvDTipoEvaluacionExtendedDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_EVALUACION_NINO_CIERRE_MES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.TinyInt, dto.iMes));
                // The month is declared TinyInt, which is 0 to 255, while the year is declared
                // VarChar, so the year reaches the procedure as text.
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.iAnio));

                // The call text uses ToString for the non-null parts and the word null otherwise,
                // which keeps the log readable when a period field is missing.
                sqlCad = "usp_ReadEvDProgramacionNinoExamenCierreMes @p_iMes = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) +
                        ", @p_iAnio = " + (dto.iAnio == null ? "null" : dto.iAnio.ToString());

                List<EvDTipoEvaluacionExtendedDto> response = new List<EvDTipoEvaluacionExtendedDto>();

                SqlDataReader reader = cmd.ExecuteReader();
                EvDTipoEvaluacionExtendedDto o;
                while (reader.Read())
                {
                    // The result columns are read by position: CURP, child name, room description,
                    // then evaluation description; a change in the procedure's column order would
                    // swap these values without raising an error.
                    int i = 0;

                    o = new EvDTipoEvaluacionExtendedDto();
                    o.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    o.sNombreMenor = DBNullToNotNull.GetString(reader, i++);
                    o.sDescSala = DBNullToNotNull.GetString(reader, i++);
                    o.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);

                    response.Add(o);
                }
                reader.Close();
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDTipoEvaluacionDao - SEARCH_EVALUACION_NINO_CIERRE_MES : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// The same month and year pair used by the month-end search is sent to the procedure that
        /// records room changes. The method returns true once ExecuteNonQuery completes, whatever
        /// number of rows changed, and failures surface only as a rethrown SqlException.
        /// </summary>
        public bool CREATE_EJECUTA_CAMBIOS_SALA(EvDTipoEvaluacionExtendedDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_CREATE_EJECUTA_CAMBIOS_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.TinyInt, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.iAnio));

                sqlCad = "usp_CreateSalasNinoCambio @p_iMes = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) +
                        ", @p_iAnio = " + (dto.iAnio == null ? "null" : dto.iAnio.ToString());

                bool response = false;
                cmd.ExecuteNonQuery();
                response = true;
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDTipoEvaluacionDao - CREATE_EJECUTA_CAMBIOS_SALA : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Filters by child CURP and room key, both sent as VarChar, and returns one DTO per
        /// evaluation type row.
        /// </summary>
        public List<EvDTipoEvaluacionExtendedDto> SEARCH_TIPO_EVALUACION(EvDTipoEvaluacionExtendedDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_TIPO_EVALUACION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                sqlCad = "usp_ReadTipoEvaluacionCargaDatos @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                        + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);

                List<EvDTipoEvaluacionExtendedDto> response = new List<EvDTipoEvaluacionExtendedDto>();

                SqlDataReader reader = cmd.ExecuteReader();
                EvDTipoEvaluacionExtendedDto o;
                while (reader.Read())
                {
                    int i = 0;

                    o = new EvDTipoEvaluacionExtendedDto();
                    // The type code is read with GetInt16 from column 0 and the description from
                    // column 1.
                    o.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(reader, i++);
                    o.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);

                    response.Add(o);
                }
                reader.Close();
                return response;
            }
            catch (SqlException e)
            {
                // Log entries from this method carry the label SEARCH_COMBO_REPORTE_EVALUACION, so
                // a search of the logs must use that name rather than SEARCH_TIPO_EVALUACION.
                CommonLogger.EscribeLog("EvDTipoEvaluacionDao - SEARCH_COMBO_REPORTE_EVALUACION : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        #endregion
    }
}
