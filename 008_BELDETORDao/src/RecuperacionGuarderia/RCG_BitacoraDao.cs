/*
 * Writes one row through the usp_RecuperacionGuarderia stored procedure. It passes an identifier
 * and five text values taken from an RCG_BitacoraDto, and the command is built by the inherited
 * GetNewCommand.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.RecuperacionGuarderia;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.RecuperacionGuarderia
{
    public class RCG_BitacoraDao: AbstractDao
    {
        #region constantes

        private const string SP_INSERT_BITACORA = "usp_RecuperacionGuarderia";
        #endregion

        /// <summary>
        /// The connection and transaction go to AbstractDao, which GetNewCommand uses for the
        /// command in INSERT_BITACORA.
        /// </summary>
        public RCG_BitacoraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Guarda un comando en la tabla de RecuperacionGuarderia
        /// </summary>
        /// <param name="dto">Parámetro de tipo RCG_BitacoraDto</param>
        /// <returns>true al terminar la ejecución</returns>
        public bool INSERT_BITACORA(RCG_BitacoraDto dto)
        {
            string msg = "";
            SqlCommand cmd = GetNewCommand(SP_INSERT_BITACORA);
            cmd.CommandType = CommandType.StoredProcedure;
            // Stored procedure parameters bind by name, so their order here does not matter. Each
            // name must match the procedure's declaration. gIdSolicitud is sent as
            // UniqueIdentifier and the rest as VarChar.
            cmd.Parameters.Add(NewInputParameter("@p_uIdSolicitud", SqlDbType.UniqueIdentifier, dto.gIdSolicitud));
            cmd.Parameters.Add(NewInputParameter("@p_cEstado", SqlDbType.VarChar, dto.sEstado));
            cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            cmd.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.VarChar, dto.sCveEsquema));
            cmd.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.VarChar, dto.sCveLocalidad));

            // msg writes each string field as its value, or as the word null when the field is
            // null.
            msg = "usp_RecuperacionGuarderia" + " @p_uIdSolicitud = " + dto.gIdSolicitud.ToString()
            + " @p_cEstado = " + (dto.sEstado == null ? "null" : dto.sEstado)
            + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
            + " @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
            + " @p_cCveEsquema = " + (dto.sCveEsquema == null ? "null" : dto.sCveEsquema)
            + " @p_cCveLocalidad = " + (dto.sCveLocalidad == null ? "null" : dto.sCveLocalidad);

            bool resultado = false;
            // The affected-row count is discarded. Nothing here catches exceptions, so a
            // SqlException goes straight to the caller.
            cmd.ExecuteNonQuery();

            // resultado is set to true unconditionally after the call, so the method never returns
            // false. A failure shows up only as an exception.
            resultado = true;
            return resultado;
        }

        

    }
}
