/*
 * Writes one entry per call through the usp_RecuperacionGuarderia stored procedure, taking six
 * input values from an RCG_BitacoraDto. The connection and transaction given to the constructor go
 * to AbstractDao, and GetNewCommand builds the command from there. The method reports success by
 * returning true once the call finishes without an exception.
 */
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
    /// Nothing in this class commits or rolls back the transaction it receives, so the caller
    /// decides whether the inserted entry is kept.
    /// </summary>
    public class RCG_BitacoraDao : AbstractDao
    {
        /// <summary>
        /// Atributo que almacena el sp que registra la bitácora de recuperación de guardería
        /// </summary>
        private const string SP_INSERT_BITACORA = "usp_RecuperacionGuarderia";
        
        #region Constructor

        /// <summary>
        /// Constructor del RCG_BitacoraDao la conexion y la transaccion son inicializadas
        /// </summary>
        /// <param name="sqlConnection">Conexion de la base de datos</param>
        /// <param name="sqlTransaction">Transaccion actual</param>
        public RCG_BitacoraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        /// <summary>
        /// Método que Guarda lista de RCG_BitacoraDto
        /// </summary>
        /// <returns>Un bool que confirma el proceso</returns>
        public bool INSERT_BITACORA(RCG_BitacoraDto dto)
        {
            string query = String.Empty;
            SqlCommand command = GetNewCommand(SP_INSERT_BITACORA);
            command.CommandType = CommandType.StoredProcedure;
            // The request id is the only value sent as UniqueIdentifier; the other five go as
            // VarChar. Each parameter name must match the procedure's own parameter names exactly.
            command.Parameters.Add(NewInputParameter("@p_uIdSolicitud", SqlDbType.UniqueIdentifier, dto.gIdSolicitud));
            command.Parameters.Add(NewInputParameter("@p_cEstado", SqlDbType.VarChar, dto.sEstado));
            command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            command.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.VarChar, dto.sCveEsquema));
            command.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.VarChar, dto.sCveLocalidad));

            query = "usp_RecuperacionGuarderia " +
                "@p_uIdSolicitud = " + (dto.gIdSolicitud == null ? "null" : dto.gIdSolicitud.ToString()) +
                " @p_cEstado = " + (dto.sEstado == null ? "null" : dto.sEstado) +
                " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                " @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                " @p_cCveEsquema = " + (dto.sCveEsquema == null ? "null" : dto.sCveEsquema) +
                " @p_cCveLocalidad = " + (dto.sCveLocalidad == null ? "null" : dto.sCveLocalidad);
            bool result = false;
            // The row count is stored but never checked, so the result is true whenever
            // ExecuteNonQuery returns. No exception is caught here, and any SqlException reaches
            // the caller unlogged.
            int rowsAffected = command.ExecuteNonQuery();
            result = true;

            return result;
        }
    }
}
