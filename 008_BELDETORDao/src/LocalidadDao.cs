/*
 * Looks up one locality by delegation key and locality key through a single stored procedure. It
 * returns a DTO only when exactly one row comes back, and null for zero or several rows. SQL
 * errors are logged with a readable copy of the call and rethrown.
 */
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class LocalidadDao : AbstractDao
    {
        #region Constantes
        private const string SP_GET_LOCALIDAD = "usp_ReadLocalidadesDes";
        #endregion
        #region Constructor

        public LocalidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion
        #region Metodos
        public LocalidadDto GET_LOCALIDAD(LocalidadDto dto)
        {
            string stores = "";
            try
            {
                LocalidadDto dtoNullreturn = null;
                              
                SqlCommand cmd = this.GetNewCommand(SP_GET_LOCALIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveDelegacion", System.Data.SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveLocalidad", System.Data.SqlDbType.VarChar, dto.sCveLocalidad));

                stores = "usp_ReadLocalidadesDes @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion) +
                            ", @p_cCveLocalidad = " + ((dto.sCveLocalidad == null) ? "null" : dto.sCveLocalidad);

                
                int intRow = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                LocalidadDto dtResult = new LocalidadDto();
                // Columns are read by position as locality key, delegation key, description; this
                // is the reverse of the parameter order. Each row overwrites the same DTO.
                while (dr.Read())
                {
                    int i = 0;
                 
                    dtResult.sCveLocalidad = DBNullToNotNull.GetString(dr, i++);           
                    dtResult.sCveDelegacion = DBNullToNotNull.GetString(dr, i++);
                    dtResult.sDescripcion = DBNullToNotNull.GetString(dr, i++);                    
                    intRow++;
                }
                dr.Close();

                // Example: keys that match two rows give intRow = 2, so null is returned even
                // though dtResult holds the second row's values.
                if (intRow == 1)
                    dtoNullreturn = dtResult;
                else
                    dtoNullreturn = null;

                return dtoNullreturn;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("LocalidadDao - GET_LOCALIDAD : " + stores + " | " + "Error: " + e.Message);
                throw e;
            }
        }
        #endregion
    }
}
