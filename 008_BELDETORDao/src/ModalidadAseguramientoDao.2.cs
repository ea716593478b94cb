/*
 * Runs usp_ReadModalidadAseguramiento for one sCveModalidad and maps the result into a
 * ModalidadAseguramientoDto. The result is returned only when exactly one row comes back. The
 * connection and transaction given to the constructor go to AbstractDao, whose GetNewCommand
 * supplies the command. SQL errors are logged with the call text and rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class ModalidadAseguramientoDao : AbstractDao
    {
        private const string SP_GET_MODALIDADA_BY_CVEMODALIDAD = "usp_ReadModalidadAseguramiento";
        #region constructors
        public ModalidadAseguramientoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion
        public ModalidadAseguramientoDto GET_MODALIDADA_BY_CVEMODALIDAD(ModalidadAseguramientoDto dto)
        {
            string log = "";
            try
            {
                ModalidadAseguramientoDto data = null;
                SqlCommand cmd = GetNewCommand(SP_GET_MODALIDADA_BY_CVEMODALIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveModalidad", SqlDbType.VarChar, dto.sCveModalidad));
                // Built before execution so the catch block can show the key that was sent, with a
                // null key written as "null".
                log = "usp_ReadModalidadAseguramiento @p_cCveModalidad = " + ((dto.sCveModalidad == null) ? "null" : dto.sCveModalidad) + "";
                int cont = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                // A single DTO is reused for every row, so each row overwrites the previous
                // values.
                ModalidadAseguramientoDto objInfo = new ModalidadAseguramientoDto();
                while (dr.Read())
                {
                    int idx = 0;
                    // Columns are read by position: index 0 is the description and index 1 is the
                    // key.
                    objInfo.sDescripcion = DBNullToNotNull.GetString(dr, idx++);
                    objInfo.sCveModalidad = DBNullToNotNull.GetString(dr, idx++);
                    cont++;
                }
                dr.Close();
                // For example, 0 rows gives null, and 2 rows also gives null even though objInfo
                // holds the second row; only 1 row returns objInfo.
                if (cont == 1) data = objInfo; else { data = null; }
                return data;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ModalidadAseguramientoDao - GET_MODALIDADA_BY_CVEMODALIDAD : " + log + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
