/*
 * Reads and writes turno records through three stored procedures. SEARCH_TURNO lists every key and
 * description, INSERT_TURNO adds one key and description pair, and GET_CVE_TURNO_BY_DESC finds a
 * key from its description. The lookup returns a DTO only when exactly one row matches, and that
 * DTO holds only the key.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class TurnoDao : AbstractDao
    {
        private const string SP_SEARCH_TURNO = "usp_ReadTurno";
        private const string SP_INSERT_TURNO = "usp_CreateTurno";
        private const string SP_GET_CVE_TURNO_BY_DESC = "usp_ReadTurnoGet";

        public TurnoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// There is no try/catch, so unlike the other methods here a SqlException reaches the
        /// caller without being logged. Columns are read by position: 0 is the key and 1 the
        /// description.
        /// </summary>
        public List<TurnoDto> SEARCH_TURNO()
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_TURNO);
            cmd.CommandType = CommandType.StoredProcedure;
            
            SqlDataReader dr = cmd.ExecuteReader();
            List<TurnoDto> lrlistTurno = new List<TurnoDto>();

            while (dr.Read())
            {
                TurnoDto lrdtoTurno;
                int index = 0;
                lrdtoTurno = new TurnoDto();

                lrdtoTurno.sCveTurno = DBNullToNotNull.GetString(dr, index++);
                lrdtoTurno.sDescripcion = DBNullToNotNull.GetString(dr, index++);

                lrlistTurno.Add(lrdtoTurno);
            }

            dr.Close();

            return lrlistTurno;
        }

        public bool INSERT_TURNO(TurnoDto dto)
        {
            string log = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_TURNO);
                cmd.CommandType = CommandType.StoredProcedure;
              
                cmd.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                // The log text records the procedure and both values and writes out null for
                // missing ones, e.g. "usp_CreateTurno @p_cCveTurno = X, @p_cDescripcion = null".
                log = string.Concat("usp_CreateTurno @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno)) +
                    ", @p_cDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion);
                bool lvok = false;
                cmd.ExecuteNonQuery();
                // True is returned whenever the insert completes; a failure surfaces as an
                // exception, never as false.
                lvok = true;

                return lvok;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("TurnoDao - INSERT_TURNO : " + log + " | Error: " + e.Message);
                throw e;
            }
        }

        public TurnoDto GET_CVE_TURNO_BY_DESC(TurnoDto dto)
        {
            // log stays empty in this method, so a failure is logged with only the method name and
            // the error message.
            string log = "";
            try
            {

                TurnoDto lrdtoTurno = null;

                SqlCommand cmd = GetNewCommand(SP_GET_CVE_TURNO_BY_DESC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));
                

                int numRowsReturned = 0;
                SqlDataReader dr = cmd.ExecuteReader();

                // Only the first column, the key, is read, and the description is not copied from
                // the input. If two or more rows match, the reused DTO is dropped and null is
                // returned.
                TurnoDto turnoRow = new TurnoDto();

                while (dr.Read())
                {
                    int index = 0;
                    turnoRow.sCveTurno = DBNullToNotNull.GetString(dr, index++);
                   

                    numRowsReturned++;
                }

                dr.Close();

                if (numRowsReturned == 1)
                    lrdtoTurno = turnoRow;
                else
                    lrdtoTurno = null;

                return lrdtoTurno;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("TurnoDao - GET_CVE_TURNO_BY_DESC : " + log + " | Error: " + e.Message);
                throw e;
            }
        }
    }


}
