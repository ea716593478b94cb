/*
 * Reads delegation records, each made of a key, a description and a short description, through
 * stored procedures on the connection and transaction given to the constructor. SEARCH_DELEGACION
 * returns every row of usp_ReadDelegacion. SEARCH_DELEGACION_POR_CVE and GET_DELEGACION both call
 * usp_ReadDelegacionesDes with a key. The first of these returns all matching rows as a list,
 * while the second returns a single DTO only when exactly one row comes back. The two list methods
 * log a SqlException with the call text before rethrowing; GET_DELEGACION does no logging.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;


namespace BELDETOR.Dao
{
    public class DelegacionDao: AbstractDao
    {
        #region Constantes
        private const string SP_SEARCH_DELEGACION = "usp_ReadDelegacion";
        /// <summary>
        /// SP_SEARCH_DELEGACION_POR_CVE and SP_GET_DELEGACION name the same procedure, so both key
        /// lookups read the same column layout.
        /// </summary>
        private const string SP_SEARCH_DELEGACION_POR_CVE = "usp_ReadDelegacionesDes";
        private const string SP_GET_DELEGACION = "usp_ReadDelegacionesDes";
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor de la Entidad.
        /// </summary>
        /// <param name="sqlConnection">Conexión de BD.</param>
        /// <param name="sqlTransaction">Transacción de BD.</param>
        public DelegacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base (sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region Métodos CRUD

        public List<DelegacionDto> SEARCH_DELEGACION()
        {
            string _querylog = "";
            try
            {
                // Takes no parameters; an empty result gives an empty list.
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_DELEGACION);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                _querylog = SP_SEARCH_DELEGACION;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                List<DelegacionDto> listDelegacion = new List<DelegacionDto>();

                while (sqlDataReader.Read())
                {
                    DelegacionDto delegacion;
                    int nIndice = 0;

                    delegacion = new DelegacionDto();
                    // usp_ReadDelegacion returns the key first, then the description, then the
                    // short description.
                    delegacion.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                    delegacion.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                    delegacion.sDescripcionCorta = DBNullToNotNull.GetString(sqlDataReader, nIndice++);

                    listDelegacion.Add(delegacion);
                }
                sqlDataReader.Close();
                return listDelegacion;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DelegacionDao - SEARCH_DELEGACION : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public List<DelegacionDto> SEARCH_DELEGACION_POR_CVE(DelegacionDto dto)
        {
            string _querylog = "";
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_DELEGACION_POR_CVE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

                // A null key is written into the log text as the word null.
                _querylog = "usp_ReadDelegacionesDes @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                List<DelegacionDto> listDelegacion = new List<DelegacionDto>();

                while (sqlDataReader.Read())
                {
                    DelegacionDto delegacion;
                    int nIndice = 0;

                    delegacion = new DelegacionDto();
                    // This procedure returns its columns in a different order from
                    // usp_ReadDelegacion: description, then key, then short description. Swapping
                    // these reads would put values into the wrong fields.
                    delegacion.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                    delegacion.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                    delegacion.sDescripcionCorta = DBNullToNotNull.GetString(sqlDataReader, nIndice++);

                    listDelegacion.Add(delegacion);
                }
                sqlDataReader.Close();
                return listDelegacion;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DelegacionDao - SEARCH_DELEGACION_POR_CVE : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns null both when no row matches and when more than one row matches.
        /// </summary>
        public DelegacionDto GET_DELEGACION(DelegacionDto dto)
        {
            DelegacionDto responsecontainer = null;
            SqlCommand sqlCommand = base.GetNewCommand(SP_GET_DELEGACION);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
           
            int numres = 0;
            SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
            // One DTO is reused across rows, so each row overwrites the previous one, and numres
            // counts the rows. With two matching rows, the DTO holds the second row's values,
            // numres is 2, and null is returned.
            DelegacionDto reporteContainer = new DelegacionDto();
            while (sqlDataReader.Read())
            {
                int nIndice = 0;
                // The column order is the same as in SEARCH_DELEGACION_POR_CVE, because both
                // methods call usp_ReadDelegacionesDes.
                reporteContainer.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                reporteContainer.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                reporteContainer.sDescripcionCorta = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                numres++;
            }
            sqlDataReader.Close();
            if (numres == 1)
                responsecontainer = reporteContainer;
            else
                responsecontainer = null;
            return responsecontainer;
        }

        #endregion
    }
}
