using System;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.RecuperacionGuarderia;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.RecuperacionGuarderia
{
    /// <summary>
    /// Writes the unit data-version records through stored procedures on the caller's connection
    /// and transaction.
    /// </summary>
    public class DataVersionUnidadDao : AbstractDao
    {
        /// <summary>
        /// Atributo que almacena el sp que actualiza la versión de datos de la unidad
        /// </summary>
        private const string SP_UPDATE_DATAVERSONUNIDAD = "usp_UpdateDataVersionUnidadRecuperaGuarderia";

        /// <summary>
        /// Atributo que almacena el sp que registra la versión de datos de la unidad
        /// </summary>
        private const string SP_INSERT_DATAVERSIONUNIDAD = "usp_CreateDataVersionUnidad";
        
        #region Constructor

        /// <summary>
        /// Constructor del DataVersionUnidadDao la conexion y la transaccion son inicializadas
        /// </summary>
        /// <param name="sqlConnection">Conexion de la base de datos</param>
        /// <param name="sqlTransaction">Transaccion actual</param>
        public DataVersionUnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        /// <summary>
        /// Método que modifica la propiedad de movimientos procesados
        /// </summary>
        public bool UPDATE_DATAVERSONUNIDAD()
        {
            // This procedure takes no parameters, so all its input is decided inside the database.
            SqlCommand command = GetNewCommand(SP_UPDATE_DATAVERSONUNIDAD);

            command.CommandType = CommandType.StoredProcedure;

            // There is no try/catch here. A SqlException reaches the caller without being logged.
            bool result = false;

            int rowsAffected = command.ExecuteNonQuery();
            // True means only that the procedure finished without an exception. The affected-row
            // count is not checked.
            result = true;

            return result;
        }

        /// <summary>
        /// Método que Guarda lista de DataVersionUnidadDto
        /// </summary>
        /// <returns>Un bool que confirma el proceso</returns>
        public bool INSERT_DATAVERSIONUNIDAD(DataVersionUnidadDto dto)
        {
            string query = String.Empty;
            SqlCommand command = GetNewCommand(SP_INSERT_DATAVERSIONUNIDAD);
            command.CommandType = CommandType.StoredProcedure;
            command.Parameters.Add(NewInputParameter("@p_cComando", SqlDbType.VarChar, dto.sComando.ToString()));
            // The logged text is built but not written anywhere in this method.
            query = "usp_CreateDataVersionUnidad " +
                "@p_cComando = " + (dto.sComando == null ? "null" : dto.sComando.ToString());
            bool result = false;
            int rowsAffected = command.ExecuteNonQuery();
            result = true;

            return result;
        }

    }
}
