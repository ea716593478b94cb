/*
 * Fetches one insurance-modality record by its key through a single stored procedure. A filled DTO
 * is returned only when exactly one row matches; otherwise the result is null. SQL errors are
 * logged with the call text and rethrown.
 */
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class ModalidadAseguramientoDao : AbstractDao
    {
        #region "Constantes"
        private const string SP_GET_MODALIDADA_BY_CVEMODALIDAD = "usp_ReadModalidadAseguramiento";
        #endregion

        #region Constructor
        public ModalidadAseguramientoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region "Metodos"
        public ModalidadAseguramientoDto GET_MODALIDADA_BY_CVEMODALIDAD(ModalidadAseguramientoDto dto) 
        {
            string stores = "";
            try
            {
                ModalidadAseguramientoDto dtoNullreturn = null;
                
                SqlCommand cmd = this.GetNewCommand(SP_GET_MODALIDADA_BY_CVEMODALIDAD);

                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveModalidad", System.Data.SqlDbType.VarChar, dto.sCveModalidad));

                stores = "usp_ReadModalidadAseguramiento @p_cCveModalidad = " + ((dto.sCveModalidad == null) ? "null" : dto.sCveModalidad);
                
                int intRow = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                ModalidadAseguramientoDto dtResult = new ModalidadAseguramientoDto();
                // Columns are read by position as description first, then key; the procedure's
                // select list must keep this order.
                while (dr.Read())
                {
                    int i = 0;
                    
                    dtResult.sDescripcion = DBNullToNotNull.GetString(dr, i++);
                    dtResult.sCveModalidad = DBNullToNotNull.GetString(dr, i++);

                    intRow++;
                }
                dr.Close();

                // Zero rows returns null, and so does more than one row, even though the DTO
                // already holds the last row's values.
                if (intRow == 1)
                    dtoNullreturn = dtResult;
                else
                    dtoNullreturn = null;

                return dtoNullreturn;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ModalidadAseguramientoDao - GET_MODALIDADA_BY_CVEMODALIDAD : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion
    }
}
