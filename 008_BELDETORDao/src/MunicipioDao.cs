/*
 * Lists the municipalities belonging to one federal-entity key through a single stored procedure.
 * Each row becomes a MunicipioDto; no rows gives an empty list. SQL errors are logged with the
 * call text and rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;


namespace BELDETOR.Dao
{
    public class MunicipioDao : AbstractDao
    {
        private const string SP_SEARCH_MUNICIPIO = "usp_ReadMunicipio";

        #region Constructor

        public MunicipioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region Metodos
        public List<MunicipioDto> SEARCH_MUNICIPIO(MunicipioDto dto) 
        {
            String stores = "";
            try
            {
                
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_MUNICIPIO);

                cmd.CommandType = CommandType.StoredProcedure;


                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_icveEntidadFederativa", System.Data.SqlDbType.VarChar, dto.siCveEntidadFederativa));

                // Unlike the other log texts in these classes, the key is concatenated without a
                // null check, so a null key prints as empty text.
                stores = "usp_ReadMunicipio @p_icveEntidadFederativa = " + dto.siCveEntidadFederativa;


                SqlDataReader dr = cmd.ExecuteReader();
                List<MunicipioDto> dtResult = new List<MunicipioDto>();

                MunicipioDto oDtoresult;
                // Columns are read by position as municipality key, entity key, description; the
                // two keys are read with GetSmallInt.
                while (dr.Read())
                {
                    int i = 0;
                    oDtoresult = new MunicipioDto();

                    oDtoresult.siCveMunicipio = DBNullToNotNull.GetSmallInt(dr, i++);
                    oDtoresult.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(dr, i++);
                    oDtoresult.sDescripcion = DBNullToNotNull.GetString(dr, i++);

                    dtResult.Add(oDtoresult);
                }

                // Closed before returning so that later commands on the same connection can run.
                dr.Close();

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("MunicipioDao - SEARCH_MUNICIPIO : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
         }
        #endregion
    }
}
