/*
 * Reads disability catalogs for one child from four stored procedures, keyed by the child's CURP,
 * and returns each result as a DataSet. Every method runs the same steps: get a command for the
 * procedure name from the inherited GetNewCommand, mark it as a stored procedure, and bind the
 * CURP as a single VarChar input. It then builds a readable call text for the log and lets a
 * SqlDataAdapter fill a new DataSet. The connection and transaction passed to the constructor are
 * handed to AbstractDao. A SqlException is logged with the call text and rethrown; other exception
 * types are not caught here.
 */
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Data-access class for disability lookups by child; it holds no state of its own beyond what
    /// AbstractDao keeps.
    /// </summary>
    public class DiscapacidadDao : AbstractDao
    {
        /// <summary>
        /// Each of these four procedure names is used by exactly one method below, both to create
        /// the command and as the first word of the logged call text.
        /// </summary>
        private const string SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP = "usp_ReadDiscapacidadesNinoCurp";
        private const string SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP = "usp_ReadGrupoDiscapacidadCurpNino";
        private const string SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP = "usp_ReadNotCurp";
        private const string SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP = "usp_ReadGrupoDiscapacidadNotByCurp";

        public DiscapacidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            :
            base(sqlConnection, sqlTransaction)
        {
        }
        public DataSet DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP(NinoDto dto)
        {
            // Starts empty so the catch block always has a string to log, even when the failure
            // comes before the call text is built.
            string sQuery = "";

            try
            {
                SqlCommand                  Command = GetNewCommand(SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP);
                Command.CommandType         = System.Data.CommandType.StoredProcedure;

                // Only this procedure takes the CURP as @p_CurpNino; the other three methods use
                // @p_cCurpNino, so each name has to match its own procedure's declaration.
                Command.Parameters.Add(NewInputParameter("@p_CurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // Log-only text with the literal word null for a null CURP; for example a CURP of
                // ABC gives "usp_ReadDiscapacidadesNinoCurp @p_CurpNino = ABC".
                sQuery = SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP + " @p_CurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                DataSet                     oDataSet = new DataSet();
                // SqlDataAdapter.Fill opens a closed connection for the call and closes it again,
                // and it adds one DataTable per result set the procedure returns.
                SqlDataAdapter              adapter  = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException e)
            {
                // The log line names the class, the method and the call text, then the same
                // exception object is thrown to the caller.
                CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP : " + sQuery + " | Error: " + e.Message);
                throw e;
            }
        }
        public DataSet DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP(NinoDto dto)
        {
            string              sQuery = "";

            try
            {
                SqlCommand                  Command = GetNewCommand(SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP);
                Command.CommandType         = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sQuery = SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP + " @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                DataSet                     oDataSet = new DataSet();
                SqlDataAdapter              adapter  = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP : " + sQuery + " | Error: " + e.Message);
                throw e;
            }
           
        }
        public DataSet DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP(NinoDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand                  Command = GetNewCommand(SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP);
                Command.CommandType         = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sQuery = SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP + " @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                DataSet                     oDataSet = new DataSet();
                SqlDataAdapter              adapter  = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP : " + sQuery + " | Error: " + e.Message);
                throw e;
            }    
        }
        public DataSet DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP(NinoDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand                  Command = GetNewCommand(SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP);
                Command.CommandType         = CommandType.StoredProcedure;

                Command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sQuery = SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP + " @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                DataSet                     oDataSet = new DataSet();
                SqlDataAdapter              adapter  = new SqlDataAdapter(Command);

                adapter.Fill(oDataSet);

                return oDataSet;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP : " + sQuery + " | Error: " + e.Message);
                throw e;
            }
           
        }
    }
}
