/*
 * Opens and closes a SQL Server symmetric key by sending T-SQL text built from an EncriptacionDto.
 * Key names are wrapped as bracketed identifiers, and the password is escaped as a string literal.
 * SQL Server keeps an opened symmetric key open for the session until it is closed, which is what
 * CLOSE_KEY does.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class EncriptacionDao : AbstractDao
    {
        /// <summary>
        /// Constructor Transaccional
        /// </summary>
        public EncriptacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Brackets an identifier and doubles any closing bracket inside it: a]b gives [a]]b], and
        /// null gives [].
        /// </summary>
        private static String QuoteName(String nombre)
        {
            return "[" + (nombre ?? "").Replace("]", "]]") + "]";
        }

        public Boolean OPEN_KEY(EncriptacionDto dto)
        {
            String query = "";
            try
            {
                // Single quotes in the password are doubled, so it's becomes 'it''s'; a null
                // password is sent as ''.
                String Asm = "OPEN SYMMETRIC KEY " + QuoteName(dto.sNombreLlaveSimetrica) + " DECRYPTION BY ASYMMETRIC KEY " + QuoteName(dto.sNombreLlaveAsimetrica) + " WITH PASSWORD = '" + (dto.sPassword ?? "").Replace("'", "''") + "'";

                SqlCommand sqlCommand = GetNewCommand(Asm);
                sqlCommand.CommandType = System.Data.CommandType.Text;
                // The log receives this fixed message instead of the statement, so the password
                // never reaches the log.
                query = " Error al abrir la llave Asimetrica ";
                Boolean retorno = false;
                sqlCommand.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EncriptacionDao - OPEN_KEY : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public Boolean CLOSE_KEY(EncriptacionDto dto)
        {
            String query = "";
            try
            {
                // Closes only the symmetric key named in the DTO; the asymmetric key name is not
                // used here.
                String As = "CLOSE SYMMETRIC KEY " + QuoteName(dto.sNombreLlaveSimetrica);
                SqlCommand sqlCommand = GetNewCommand(As);
                sqlCommand.CommandType = System.Data.CommandType.Text;
                query = " Error al cerrar la llave Simetrica";
                Boolean retorno = false;
                sqlCommand.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EncriptacionDao - CLOSE_KEY : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        
    }
}
