/*
 * Reads the whole message catalogue through one stored procedure that takes no parameters. Each
 * result row becomes a MensajeDto, and the list keeps the order in which the reader yields the
 * rows.
 */
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;


namespace BELDETOR.Dao
{
    public class MensajeDao : AbstractDao
    {
        private const string SP_SEARCH_MENSAJE = "usp_Readtbl_Mensaje";

        public MensajeDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        public List<MensajeDto> SEARCH_MENSAJE()
        {
            string procedimientoSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_MENSAJE);
                cmd.CommandType = CommandType.StoredProcedure;
                // Recorded only after the command is built, so a SqlException thrown by
                // GetNewCommand is logged with an empty procedure name.
                procedimientoSql = SP_SEARCH_MENSAJE;
                SqlDataReader dr = cmd.ExecuteReader();
                List<MensajeDto> lrlistMensaje = new List<MensajeDto>();

                while (dr.Read())
                {
                    MensajeDto lrdtoMensaje;
                    // Columns are read by position: 0 is the message id and 1 the description, so
                    // reordering the procedure's columns shifts these fields.
                    int index = 0;
                    lrdtoMensaje = new MensajeDto();

                    lrdtoMensaje.iMensajeId = DBNullToNotNull.GetInt(dr, index++);
                    lrdtoMensaje.cDescripcion = DBNullToNotNull.GetString(dr, index++);
 
                    lrlistMensaje.Add(lrdtoMensaje);
                }

                dr.Close();

                // An empty result gives an empty list, not null.
                return lrlistMensaje;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("MensajeDao - SEARCH_MENSAJE : " + procedimientoSql + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
