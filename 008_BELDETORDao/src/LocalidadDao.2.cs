/*
 * Looks up one locality by delegation and locality keys through a single stored procedure. It
 * returns a DTO filled with the keys and description only when the procedure yields exactly one
 * row; otherwise it returns null. A SqlException is logged with a text copy of the call and
 * rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class LocalidadDao : AbstractDao
    {
        #region SP:

        /// <summary>
        /// SP para seleccionar las localidades de una delegacion.
        /// </summary>
        private const string SP_GET_LOCALIDAD = "usp_ReadLocalidadesDes";

        #endregion SP:

        #region Constructores:

        /// <summary>
        /// The connection and transaction are supplied and managed by the caller.
        /// </summary>
        public LocalidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion Constructores:

        #region Metodos:

        /// <summary>
        /// Returns a new DTO, not the input one. Its fields come from the row the procedure
        /// returns.
        /// </summary>
        public LocalidadDto GET_LOCALIDAD(LocalidadDto dto)
        {
            string sSql = "";

            try
            {
                LocalidadDto oRetorno = null;

                SqlCommand comando = GetNewCommand(SP_GET_LOCALIDAD);
                comando.CommandType = CommandType.StoredProcedure;


                comando.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                comando.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.VarChar, dto.sCveLocalidad));

                // Log-only text of the call; a null key is shown as the word null.
                sSql = "usp_ReadLocalidadesDes @p_cCveDelegacion = " + (dto.sCveDelegacion != null ? dto.sCveDelegacion : "null") + ", @p_cCveLocalidad = " + (dto.sCveLocalidad != null ? dto.sCveLocalidad : "null");

                int iContador = 0;

                SqlDataReader oReader = comando.ExecuteReader();
                LocalidadDto oDto = new LocalidadDto();

                while (oReader.Read())
                {
                    int iCampo = 0;
                    // Read by position: locality key, delegation key, description.
                    oDto.sCveLocalidad = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.sCveDelegacion = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.sDescripcion = DBNullToNotNull.GetString(oReader, iCampo++);

                    iContador++;
                }

                oReader.Close();

                // Zero or several matching rows both give null, so callers cannot tell "not found"
                // from "ambiguous".
                if (iContador == 1)
                    oRetorno = oDto;
                else
                    oRetorno = null;

                return oRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("LocalidadDao - GET_LOCALIDAD : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion Metodos:
    }
}
