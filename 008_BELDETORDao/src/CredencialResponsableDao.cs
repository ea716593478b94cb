/*
 * Records which authorized person's credential belongs to a child and folio by running one insert
 * stored procedure on the connection and transaction handed to the constructor.
 * INSERT_CREDENCIAL_RESPONSABLE gets its command from AbstractDao, binds three input parameters
 * and builds a readable form of the call for the log before executing it. A SqlException is
 * written to the log with that call text and then rethrown.
 */
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class CredencialResponsableDao : AbstractDao
    {
        #region Constantes
        private const string SP_INSERT_CREDENCIAL_RESPONSABLE = "usp_CreateCredencialResponsable";
        #endregion /Constantes

        #region Constructores
        public CredencialResponsableDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion /Constructores

        #region Metodos

        public bool INSERT_CREDENCIAL_RESPONSABLE(CredencialResponsableDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                // The command comes from the base class's GetNewCommand, which receives the
                // procedure name held in the constant above.
                SqlCommand sqlCommand = GetNewCommand(CredencialResponsableDao.SP_INSERT_CREDENCIAL_RESPONSABLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.Int, dto.siFolio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));

                // Built before execution so that a failing call is logged with its argument
                // values; a null value is written as the word null.
                cadenaLogEjec = CredencialResponsableDao.SP_INSERT_CREDENCIAL_RESPONSABLE
                    + " @p_iFolio = " + (dto.siFolio == null ? "null" : dto.siFolio.ToString())
                    + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + ", @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);

                bool Operacion = false;
                sqlCommand.ExecuteNonQuery();
                // Reached only when ExecuteNonQuery did not throw, so the method returns true or
                // throws and never returns false; the affected row count is not checked.
                Operacion = true;
                return Operacion;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("CredencialResponsableDao - INSERT_CREDENCIAL_RESPONSABLE : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion /Metodos
    }
}
