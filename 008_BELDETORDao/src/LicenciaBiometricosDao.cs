/*
 * Reads and updates one record holding two key strings and two on/off flags through two stored
 * procedures. The read returns a filled DTO only when the procedure yields exactly one row,
 * otherwise null. The update writes the keys and flags, masks the key values in its log text, and
 * reports failure through its return value instead of throwing.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class LicenciaBiometricosDao : AbstractDao
    {
        #region "Constantes"
        private const string SP_GET_DATOS_LICENCIA = "usp_ReadLicBiometricosDatos";
        private const string SP_UPDATE_LICENCIA = "usp_UpdateLicBiometricos";
        #endregion

        #region Constructor
        public LicenciaBiometricosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region "Metodos"
        public LicenciaBiometricosDto GET_DATOS_LICENCIA()
        {
            string stores = "";
            try
            {                
                LicenciaBiometricosDto dto_Nullreturn = null;
                SqlCommand cmd = this.GetNewCommand(SP_GET_DATOS_LICENCIA);

                cmd.CommandType = CommandType.StoredProcedure;
                stores = SP_GET_DATOS_LICENCIA;
                int intRow = 0;
                
                SqlDataReader dr = cmd.ExecuteReader();
                LicenciaBiometricosDto dtResult = new LicenciaBiometricosDto();                

                // Every row overwrites the same DTO, so only the last row's values survive; intRow
                // records how many rows there were.
                while (dr.Read())
                {
                    int i = 0;                    

                    dtResult.sCveExtractor = DBNullToNotNull.GetString(dr, i++);
                    dtResult.sCveMatcher = DBNullToNotNull.GetString(dr, i++);
                    dtResult.bActivadoExtractor = DBNullToNotNull.GetBool(dr, i++);
                    dtResult.bActivadoMatcher = DBNullToNotNull.GetBool(dr, i++);
                    intRow++;
                }
                dr.Close();

                // Example: zero rows returns null, and two rows also returns null even though
                // dtResult holds the second row's values; only exactly one row is accepted.
                if (intRow == 1)
                    dto_Nullreturn = dtResult;
                else
                    dto_Nullreturn = null;

                return dto_Nullreturn;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("LicenciaBiometricosDao - GET_DATOS_LICENCIA : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }
        public bool UPDATE_LICENCIA(LicenciaBiometricosDto dto)
        {
            string stores = "";
            try
            {
                

                SqlCommand cmd = this.GetNewCommand(SP_UPDATE_LICENCIA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cExtractor", System.Data.SqlDbType.VarChar, dto.sCveExtractor));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMatcher", System.Data.SqlDbType.VarChar, dto.sCveMatcher));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_bActivadoExtractor", System.Data.SqlDbType.Bit, dto.bActivadoExtractor));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_bActivadoMatcher", System.Data.SqlDbType.Bit, dto.bActivadoMatcher));

                // Non-null keys appear as **** in the log text, so key values are never written to
                // the log; the flags print as True or False.
                stores = "usp_UpdateLicBiometricos @p_cExtractor = '" + ((dto.sCveExtractor == null) ? "null" : "****") +
                    "', @p_cMatcher = '" + ((dto.sCveMatcher == null) ? "null" : "****") +
                    "', @p_bActivadoExtractor = " + dto.bActivadoExtractor.ToString() +
                    ", @p_bActivadoMatcher = " + dto.bActivadoMatcher.ToString();

                bool dtResult = false;

                int intRow = cmd.ExecuteNonQuery();

                dtResult = true;

                return dtResult;
            }
            catch (Exception ex)
            {
                CommonLogger.EscribeLog("LicenciaBiometricosDao - UPDATE_LICENCIAS : " + stores + " | " + "Error: " + ex.Message);
                return false;
            }
        }
        #endregion
    }
}
