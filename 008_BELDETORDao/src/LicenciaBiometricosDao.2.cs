/*
 * Reads and writes the single row holding the extractor and matcher keys and their activation
 * flags. The read returns a DTO only when exactly one row exists; otherwise it returns null. The
 * update writes all four values. Its log text replaces both keys with asterisks, so the stored
 * values are never written to the log. The update treats errors differently from the read: it
 * catches every exception, logs it and returns false. The read, like the other DAOs, logs a
 * SqlException and rethrows it.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class LicenciaBiometricosDao : AbstractDao
    {
        #region SP:

        /// <summary>
        /// Stored procedure that returns the extractor and matcher keys and flags.
        /// </summary>
        private const string SP_GET_DATOS_LICENCIA = "usp_ReadLicBiometricosDatos";
        private const string SP_UPDATE_LICENCIA = "usp_UpdateLicBiometricos";


        #endregion SP:

        #region Constructores:

        public LicenciaBiometricosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion Constructores:

        #region Metodos:

        /// <summary>
        /// No parameters. Every row overwrites the same DTO, and iContador decides whether that DTO
        /// is returned.
        /// </summary>
        public LicenciaBiometricosDto GET_DATOS_LICENCIA()
        {
            string sSql = "";

            try
            {
                LicenciaBiometricosDto oRetorno = null;

                SqlCommand comando = GetNewCommand(SP_GET_DATOS_LICENCIA);
                comando.CommandType = CommandType.StoredProcedure;

                sSql = SP_GET_DATOS_LICENCIA;

                int iContador = 0;

                SqlDataReader oReader = comando.ExecuteReader();
                LicenciaBiometricosDto oDto = new LicenciaBiometricosDto();

                while (oReader.Read())
                {
                    int iCampo = 0;

                    // Read by position: extractor key, matcher key, extractor flag, matcher flag.
                    oDto.sCveExtractor = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.sCveMatcher = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.bActivadoExtractor = DBNullToNotNull.GetBool(oReader, iCampo++);
                    oDto.bActivadoMatcher = DBNullToNotNull.GetBool(oReader, iCampo++);

                    iContador++;
                }

                oReader.Close();

                // Exactly one row is required. Two rows give null even though oDto holds the
                // second row's values.
                if (iContador == 1)
                    oRetorno = oDto;
                else
                    oRetorno = null;

                return oRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("LicenciaBiometricosDao - GET_DATOS_LICENCIA : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Writes both keys and both flags in one call. This is the only method in these DAOs that
        /// reports failure through its return value instead of an exception.
        /// </summary>
        public bool UPDATE_LICENCIA(LicenciaBiometricosDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_LICENCIA);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cExtractor", SqlDbType.VarChar, dto.sCveExtractor));
                comando.Parameters.Add(NewInputParameter("@p_cMatcher", SqlDbType.VarChar, dto.sCveMatcher));
                // The flags go as Bit parameters, so true and false map to 1 and 0 on the server.
                comando.Parameters.Add(NewInputParameter("@p_bActivadoExtractor", SqlDbType.Bit, dto.bActivadoExtractor));
                comando.Parameters.Add(NewInputParameter("@p_bActivadoMatcher", SqlDbType.Bit, dto.bActivadoMatcher));

                // Each key appears in the log text as **** when present and as null when absent.
                // The flags are written with bool.ToString, as True or False.
                sSql = "usp_UpdateLicBiometricos @p_cExtractor = '" + (dto.sCveExtractor != null ? "****" : "null") + "', @p_cMatcher = '" + (dto.sCveMatcher != null ? "****" : "null") +
                    "', @p_bActivadoExtractor = " + dto.bActivadoExtractor.ToString() + ", @p_bActivadoMatcher = " + dto.bActivadoMatcher.ToString();

                bool bRetorno = false;

                int iFilasAfectadas = comando.ExecuteNonQuery();
                bRetorno = true;
                return bRetorno;
            }

            catch (Exception sqlException)
            {
                CommonLogger.EscribeLog("LicenciaBiometricosDao - UPDATE_LICENCIAS : " + sSql + " | Error: " + sqlException.Message);
                // Callers must check this result, because the failure does not propagate. The
                // transaction is left as it is, for the caller to commit or roll back.
                return false;
            }
        }

        #endregion Metodos:
    }
}
