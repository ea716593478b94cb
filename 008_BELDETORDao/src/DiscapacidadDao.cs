/*
 * Runs four stored procedures that each take a child's CURP and loads their full results into a
 * DataSet through SqlDataAdapter.Fill. Two cover the disabilities the methods call suffered and
 * two cover those they call existing, each either per disability or per group. The methods differ
 * only in the procedure they run and the parameter name they bind. On a SqlException each one logs
 * the procedure and CURP and then rethrows.
 */
using System.Data.SqlClient;
using BELDETOR.Dto;
using System.Data;

namespace BELDETOR.Dao
{
    public class DiscapacidadDao : AbstractDao
    {
        #region Constantes

        private const string SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP = "usp_ReadDiscapacidadesNinoCurp";
        private const string SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP = "usp_ReadGrupoDiscapacidadCurpNino";
        private const string SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP = "usp_ReadNotCurp";
        private const string SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP = "usp_ReadGrupoDiscapacidadNotByCurp";
        #endregion /Constantes

        #region Constructores

        public DiscapacidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        #endregion /Constructores

        /// <summary>
        /// Every result set the procedure produces becomes a table of the returned DataSet, named
        /// Table, Table1 and so on.
        /// </summary>
        public System.Data.DataSet DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP(NinoDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_CurpNino", SqlDbType.VarChar, dto.sCURPNino));

                // Built before Fill so that the logged text shows the CURP even when the procedure
                // fails; a null CURP is written as null.
                cadenaLogEjec = DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP
                    + " @p_CurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                System.Data.DataSet dataSet = new System.Data.DataSet();
                // Fill opens and then closes the connection itself only when it is closed; a
                // connection that is already open, as it must be under a transaction, stays open.
                SqlDataAdapter adaptador = new SqlDataAdapter(sqlCommand);
                // An empty result set still produces a table with its columns and zero rows, and
                // the DataSet returned is never null.
                adaptador.Fill(dataSet);
                return dataSet;
            }
            catch (SqlException sqlException)
            {
                // CommonLogger is written fully qualified because this file does not import the
                // logger namespace.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_CURP : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        public System.Data.DataSet DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP(NinoDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                cadenaLogEjec = DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP
                    + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                System.Data.DataSet dataSet = new System.Data.DataSet();
                SqlDataAdapter adaptador = new SqlDataAdapter(sqlCommand);
                adaptador.Fill(dataSet);
                return dataSet;
            }
            catch (SqlException sqlException)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_PADECIDAS_X_GRUPO_CURP : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Same flow, running the procedure for existing disabilities by CURP.
        /// </summary>
        public System.Data.DataSet DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP(NinoDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                cadenaLogEjec = DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP
                    + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                System.Data.DataSet dataSet = new System.Data.DataSet();
                SqlDataAdapter adaptador = new SqlDataAdapter(sqlCommand);
                adaptador.Fill(dataSet);
                return dataSet;
            }
            catch (SqlException sqlException)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_CURP : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Same flow, running the grouped procedure for existing disabilities by CURP.
        /// </summary>
        public System.Data.DataSet DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP(NinoDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                cadenaLogEjec = DiscapacidadDao.SP_DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP
                    + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                System.Data.DataSet dataSet = new System.Data.DataSet();
                SqlDataAdapter adaptador = new SqlDataAdapter(sqlCommand);
                adaptador.Fill(dataSet);
                return dataSet;
            }
            catch (SqlException sqlException)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("DiscapacidadDao - DS_SEARCH_DISCAPACIDADES_EXISTENTES_X_GRUPO_CURP : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

    }
}
