/*
 * Lists, inserts and looks up turno records through three stored procedures on the constructor's
 * connection and transaction. SEARCH_TURNO returns every turno as a key and a description,
 * INSERT_TURNO creates one from a TurnoDto, and GET_CVE_TURNO_BY_DESC finds a key from its
 * description. The lookup returns a result only when exactly one row matches. The insert and the
 * lookup log a SqlException before rethrowing it, while the listing lets it propagate without
 * logging.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao
{
    public class TurnoDao : AbstractDao
    {
        //
        // Parametros SP
        //
        private const String SP_SEARCH_TURNO = "usp_ReadTurno";
        private const String SP_INSERT_TURNO = "usp_CreateTurno";
        private const String SP_GET_CVE_TURNO_BY_DESC = "usp_ReadTurnoGet";
        public TurnoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /**
         * Realiza la consulta en la tabla de turno
         * 
         * @return List<TurnoDto> - Lista de objetos encontrados
        */
        public List<TurnoDto> SEARCH_TURNO()
        {
            // No try/catch here, so a SqlException reaches the caller with no log entry.
            SqlCommand cmd = GetNewCommand(SP_SEARCH_TURNO);
            cmd.CommandType = CommandType.StoredProcedure;

            SqlDataReader reader = cmd.ExecuteReader();

            List<TurnoDto> tdto = new List<TurnoDto>();

            while (reader.Read())
            {
                TurnoDto t;
                int c = 0;
                t = new TurnoDto();
                // Column 0 is the key and column 1 the description. An empty result gives an empty
                // list.
                t.sCveTurno = DBNullToNotNull.GetString(reader, c++);
                t.sDescripcion = DBNullToNotNull.GetString(reader, c++);
                tdto.Add(t);
            }
            reader.Close();

            return tdto;
        }
        /**
         * Inserta un nuevo Turno
         * 
         * @param TurnoDto dto - Objeto a insertar
         * 
         * @return bool - Indica si la operacion fue exitosa
        */
        public bool INSERT_TURNO(TurnoDto dto)
        {
            String SQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_TURNO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                // This copy of the call is used only for the log, and a null value prints as the
                // word null.
                SQL = SP_INSERT_TURNO + " @p_cCveTurno = " + ((dto.sCveTurno == null) ? "null" : dto.sCveTurno);
                SQL += ", @p_cDescripcion = " + ((dto.sDescripcion == null) ? "null" : dto.sDescripcion);


                bool result = false;

                // The affected-row count is ignored, so true means only that no exception was
                // thrown.
                cmd.ExecuteNonQuery();

                result = true;
                return result;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("TurnoDao - INSERT_TURNO : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }
        }

        /**
         * Obtiene el cveTurno mediante la descripcion
         * 
         * @param TurnoDto dto - Objeto con la informacion necesaria
         * 
         * @return TurnoDto - Objeto encontrado
        */
        public TurnoDto GET_CVE_TURNO_BY_DESC(TurnoDto dto)
        {
            // SQL is not assigned later in this method, so a logged failure carries only the
            // method name and the error message.
            String SQL = "";

            try
            {
                TurnoDto retorno = null;
                SqlCommand cmd = GetNewCommand(SP_GET_CVE_TURNO_BY_DESC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                int i = 0;

                SqlDataReader reader = cmd.ExecuteReader();

                // Only the key column is read, into a reused DTO. The description from the input
                // is not copied into the result.
                TurnoDto valor = new TurnoDto();
                while (reader.Read())
                {
                    int c = 0;
                    valor.sCveTurno = DBNullToNotNull.GetString(reader, c++);

                    i++;

                }
                reader.Close();
                // Exactly one matching row returns the DTO. No match, or a description shared by
                // two or more rows (i ≥ 2), returns null.
                if (i == 1)
                    retorno = valor;
                else
                {
                    retorno = null;
                }
                return retorno;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("TurnoDao - GET_CVE_TURNO_BY_DESC : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }

        }
    }
}
