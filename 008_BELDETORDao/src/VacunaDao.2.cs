/*
 * Reads vaccine records through two stored procedures, using the connection and transaction given
 * to the constructor. Both queries map result columns by position: vaccine key, then description,
 * then vaccine-type key, so the procedures must return them in that order. One method returns a
 * single record by key and the other returns a list filtered by type. Each builds readable call
 * text only for the log, and rethrows any SqlException after logging it.
 */
#region Librerias
using BELDETOR.Framework.Logger;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
#endregion

namespace BELDETOR.Dao
{
    public class VacunaDao : AbstractDao
    {
        /// <summary>
        /// Hands the connection and transaction to AbstractDao, whose inherited GetNewCommand
        /// builds each command in this class.
        /// </summary>
        public VacunaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        #region Conocer Vacunas 
        /// <summary>
        /// Procedimiento que obtiene una vacuna por su clave
        /// </summary>
        private const string SP_GET_VACUNAS_BY_CVEVACUNA = "usp_ReadVacunaCveVacuna";
        /// <summary>
        /// Conocer Vacunas con en el siguiente objeto
        /// </summary>
        /// <param name="dto">DTO objeto que se ocupa como referencia para la busqueda</param>
        public VacunaDto GET_VACUNAS_BY_CVEVACUNA(VacunaDto dto)
        {
            string sSQL = "";
            try
            {
                VacunaDto varReturn = null;
                SqlCommand cmd = GetNewCommand(SP_GET_VACUNAS_BY_CVEVACUNA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                // This text is only logged, never executed. It is set after the parameter is
                // added, so an error raised earlier is logged with empty call text, and a null key
                // appears as the word null.
                sSQL = SP_GET_VACUNAS_BY_CVEVACUNA + " @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna);
                int reg = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                // One object is overwritten by every row, so after the loop it holds the last row
                // read.
                VacunaDto dResult = new VacunaDto();
                while (dr.Read())
                {
                    int col = 0;
                    dResult.sCveVacuna = DBNullToNotNull.GetString(dr, col++);
                    dResult.sDescripcion = DBNullToNotNull.GetString(dr, col++);
                    dResult.iCveTipoVacuna = DBNullToNotNull.GetInt(dr, col++);
                    reg++;
                }
                dr.Close();
                // Exactly one row is required: zero rows give null, and two rows also give null
                // even though dResult already holds the second row.
                if (reg == 1)
                {
                    varReturn = dResult;
                }
                else
                {
                    varReturn = null;
                }

                return varReturn;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("VacunaDao - GET_VACUNAS_BY_CVEVACUNA : " + sSQL + " | Error: " + sqlException.Message);
                throw sqlException;
            }

        }
        #endregion

        #region Obtener vacunas por su tipo
        /// <summary>
        /// Procedimiento que obtiene las claves de vacunas por su tipo
        /// </summary>
        private const string SP_SEARCH_VACUNA_POR_TIPO = "usp_ReadVacuna";
        /// <summary>
        /// Buscar Vacunas de acuerdo al tipo de vacuna que se manda en el siguiente objeto
        /// </summary>
        /// <param name="dto">DTO objeto que se ocupa como referencia para la busqueda</param>
        /// <returns>Retorna los valores obtenidos</returns>
        public List<VacunaDto> SEARCH_VACUNA_POR_TIPO(VacunaDto dto)
        {
            string sSQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_VACUNA_POR_TIPO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoVacuna", SqlDbType.Int, dto.iCveTipoVacuna));

                // As above, this text is for the log only, and a null type key appears as the word
                // null.
                sSQL = SP_SEARCH_VACUNA_POR_TIPO
                    + " @p_iCveTipoVacuna = " +
                    (dto.iCveTipoVacuna == null ? "null" : dto.iCveTipoVacuna.ToString());

                SqlDataReader dr = cmd.ExecuteReader();
                List<VacunaDto> listVacunaDto = new List<VacunaDto>();
                VacunaDto vacunaDto;

                while (dr.Read())
                {
                    int col = 0;
                    // Each row gets a new object so the list entries do not share state.
                    vacunaDto = new VacunaDto();
                    vacunaDto.sCveVacuna = DBNullToNotNull.GetString(dr, col++);
                    vacunaDto.sDescripcion = DBNullToNotNull.GetString(dr, col++);
                    vacunaDto.iCveTipoVacuna = DBNullToNotNull.GetInt(dr, col++);
                    
                    listVacunaDto.Add(vacunaDto);
                }
                dr.Close();

                // With no matching rows the list is empty, never null.
                return listVacunaDto;

            }
            catch (SqlException sqlException)
            {
                // Logs the call text with the error message and rethrows, so callers still receive
                // the SqlException.
                CommonLogger.EscribeLog("VacunaDao - SEARCH_VACUNA_POR_TIPO : " + sSQL + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        #endregion
    }
}
