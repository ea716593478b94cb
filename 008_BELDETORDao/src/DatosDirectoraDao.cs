/*
 * Reads account details through one stored procedure and runs a client-user deletion procedure
 * through another. Both build their commands with the base class's GetNewCommand, from the
 * connection and transaction given to the constructor. The read maps each row by column position
 * into a CrearCuentaDtoSync and hands back only the first one. A SqlException in either method is
 * logged through CommonLogger and then rethrown to the caller.
 */
using BELDETOR.Dto.BDSIAGSync;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace BELDETOR.Dao
{
    public class DatosDirectoraDao : AbstractDao
    {
        private const string SP_GET_DATOS_DIRECTORA_SYNC = "usp_ReadDatosDirectoraSync";

        public DatosDirectoraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Builds a DTO for every returned row but returns only the first; when the procedure
        /// yields no rows it returns null.
        /// </summary>
        public CrearCuentaDtoSync GET_DATOS_DIRECTORASYNC()
        {
            String query = "";
            try
            {
                CrearCuentaDtoSync usuarios = null;

                SqlCommand cmd = GetNewCommand(SP_GET_DATOS_DIRECTORA_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                int result = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                CrearCuentaDtoSync cuenta = null;

                List<CrearCuentaDtoSync> list = new List<CrearCuentaDtoSync>();
                // Colocamos datos en la lista a tomar:
                while (reader.Read())
                {
                    int indice = 0;
                    cuenta = new CrearCuentaDtoSync();
                    // Columns are read by ordinal, so the procedure's column order must stay 0
                    // Nombre, 1 PrimerApellido, 2 SegundoApellido, 3 Usuario.
                    cuenta.Nombre = DBNullToNotNull.GetString(reader, indice++);
                    cuenta.PrimerApellido = DBNullToNotNull.GetString(reader, indice++);
                    cuenta.SegundoApellido = DBNullToNotNull.GetString(reader, indice++);
                    cuenta.Usuario = DBNullToNotNull.GetString(reader, indice++);
                    // CorreoPersonal has no column of its own and is copied from the Usuario
                    // value.
                    cuenta.CorreoPersonal = cuenta.Usuario;

                    list.Add(cuenta);
                    result++;
                }
                reader.Close();
                // The row counter chooses the result: with three rows, result is 3 and
                // list.FirstOrDefault gives the first row's DTO; with zero rows, execution falls
                // through to the null usuarios.
                if (result > 0)
                    return list.FirstOrDefault();

                return usuarios;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Obtener informacion de la directora - GET_DATOS_DIRECTORASYNC : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs usp_EliminaUsuariosCliente with no parameters, inside whatever transaction this DAO
        /// was created with.
        /// </summary>
        public bool ELIMINAR_USUARIOS_CLIENTE()
        {
            bool usuarios = false;
            string query = "";
            try
            {
                SqlCommand cmd = GetNewCommand("usp_EliminaUsuariosCliente");
                cmd.CommandType = CommandType.StoredProcedure;
                // Setting query before execution lets the catch block log the procedure name.
                query = "usp_EliminaUsuariosCliente";
                int result = cmd.ExecuteNonQuery();
                
                return usuarios;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Eliminar Usuario - usp_EliminaUsuariosCliente : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
