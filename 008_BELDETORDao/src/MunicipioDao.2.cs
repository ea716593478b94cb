/*
 * Lists the MunicipioDto rows that usp_ReadMunicipio returns for one siCveEntidadFederativa. Each
 * result row becomes a new DTO that is added to the returned list. The command comes from
 * AbstractDao, which holds the connection and transaction given to the constructor. A SqlException
 * is logged with the call text and rethrown to the caller.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class MunicipioDao : AbstractDao
    {
        private const string SP_SEARCH_MUNICIPIO = "usp_ReadMunicipio";
        #region constructors
        public MunicipioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion
        public List<MunicipioDto> SEARCH_MUNICIPIO(MunicipioDto dto)
        {
            string log = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_MUNICIPIO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_icveEntidadFederativa", SqlDbType.VarChar, dto.siCveEntidadFederativa));
                // Built before the reader runs, so a failure during execution is logged together
                // with the entity key that was passed.
                log = "usp_ReadMunicipio @p_icveEntidadFederativa = " + dto.siCveEntidadFederativa.ToString();
            SqlDataReader dr = cmd.ExecuteReader();
                List<MunicipioDto> objList = new List<MunicipioDto>();
                // When no rows match, the method returns an empty list rather than null.
                while (dr.Read())
                {
                    int idx = 0;
                    // A new DTO is created for every row, so the list entries do not share state.
                    MunicipioDto objInfo = new MunicipioDto();
                    // Columns are read by position: index 0 is the municipio key, index 1 is the
                    // entity key and index 2 is the description.
                    objInfo.siCveMunicipio = DBNullToNotNull.GetSmallInt(dr, idx++);
                    objInfo.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(dr, idx++);
                    objInfo.sDescripcion = DBNullToNotNull.GetString(dr, idx++);
                    objList.Add(objInfo);
                }
                dr.Close();
                return objList;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("MunicipioDao - SEARCH_MUNICIPIO : " + log + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
