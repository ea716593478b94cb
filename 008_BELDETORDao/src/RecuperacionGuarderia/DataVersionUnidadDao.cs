using Microsoft.VisualBasic;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.RecuperacionGuarderia
{
    /// <summary>
    /// Each call runs a stored procedure on the connection and transaction handed to AbstractDao by
    /// the constructor.
    /// </summary>
    public class DataVersionUnidadDao: AbstractDao
    {
        #region constantes

        private const string SP_UPDATE_DATAVERSONUNIDAD = "usp_UpdateDataVersionUnidadRecuperaGuarderia";
        private const string SP_INSERT_DATAVERSIONUNIDAD = "usp_CreateDataVersionUnidad";
        #endregion

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public DataVersionUnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Actualiza el comando a ejecutar de manera remota en Recuperacion de Guarderia
        /// </summary>
        /// <returns></returns>
        public bool UPDATE_DATAVERSONUNIDAD()
        {
            // The procedure takes no parameters, so which rows it changes is decided entirely in
            // the database.
            SqlCommand cmd = GetNewCommand(SP_UPDATE_DATAVERSONUNIDAD);
            cmd.CommandType = CommandType.StoredProcedure;

            bool resultado = false;
            int rowsAffected = cmd.ExecuteNonQuery();

            // This returns true whenever ExecuteNonQuery does not throw, even when no row changed.
            // A database error reaches the caller only as an exception.
            resultado = true;

            return resultado;
        }

        /// <summary>
        /// Guarda un comando en la tabla de DataVersionUnidad
        /// </summary>
        /// <param name="dto">Parámetro de tipo DataVersionUnidadDto</param>
        /// <returns>true al terminar la ejecución</returns>
        public bool INSERT_DATAVERSIONUNIDAD(DataVersionUnidadDto dto)
        {
            string msg = "";
            SqlCommand cmd = GetNewCommand(SP_INSERT_DATAVERSIONUNIDAD);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cComando", SqlDbType.VarChar, dto.sComando.ToString()));

            msg = "usp_CreateDataVersionUnidad" + " @p_cComando = " + (dto.sComando == null ? "null" : dto.sComando.ToString());

            bool resultado = false;
            // As with the update, true means only that the procedure ran; the row count is not
            // looked at.
            cmd.ExecuteNonQuery();

            resultado = true;
            return resultado;
        }
    }
}
