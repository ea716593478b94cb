/*
 * Opens and closes a SQL Server symmetric key on the DAO's connection using plain T-SQL statements
 * built from an EncriptacionDto. A symmetric key opened this way stays open for the connection's
 * session until it is closed. OPEN_KEY must therefore run before any statement that decrypts with
 * it on the same connection, and CLOSE_KEY afterwards.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class EncriptacionDao : AbstractDao
    {
        public EncriptacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public bool OPEN_KEY(EncriptacionDto dto)
        {
            string vsQuery = "";
            try
            {
                // Key names are wrapped in brackets with any ] doubled, and the password is
                // wrapped in single quotes with any ' doubled. A null name or password becomes an
                // empty string. For example, a name ab]c becomes [ab]]c].
                String const_OpenKeyQuery = "OPEN SYMMETRIC KEY [" + (dto.sNombreLlaveSimetrica ?? "").Replace("]", "]]") + "] DECRYPTION BY ASYMMETRIC KEY [" + (dto.sNombreLlaveAsimetrica ?? "").Replace("]", "]]") + "] WITH PASSWORD = '" + (dto.sPassword ?? "").Replace("'", "''") + "'";
                SqlCommand maintenanceCmd = GetNewCommand(const_OpenKeyQuery);
                maintenanceCmd.CommandType = CommandType.Text;
                // The log text is a fixed phrase rather than the statement, so the password inside
                // the statement is never written to the log.
                vsQuery = " Error al abrir la llave Asimetrica ";

                bool isSuccess = false;
                maintenanceCmd.ExecuteNonQuery();
                isSuccess = true;

                return isSuccess;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EncriptacionDao - OPEN_KEY : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }

        public bool CLOSE_KEY(EncriptacionDto dto)
        {
            string vsQuery = "";
            try
            {
                // Only the symmetric key name is needed, escaped the same way as in OPEN_KEY.
                String const_OpenKeyQuery = "CLOSE SYMMETRIC KEY [" + (dto.sNombreLlaveSimetrica ?? "").Replace("]", "]]") + "]";
                SqlCommand maintenanceCmd = GetNewCommand(const_OpenKeyQuery);
                maintenanceCmd.CommandType = CommandType.Text;
                vsQuery = " Error al cerrar la llave Simetrica";

                bool isSuccess = false;
                maintenanceCmd.ExecuteNonQuery();
                isSuccess = true;

                return isSuccess;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EncriptacionDao - CLOSE_KEY : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }
    }
}
