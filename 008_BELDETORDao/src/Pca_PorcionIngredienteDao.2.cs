/*
 * Reads the ingredient quantities for one dish through a stored procedure and maps each result row
 * by column position into an extended dto. SQL errors are logged with a readable form of the call
 * and then rethrown.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_PorcionIngredienteDao : AbstractDao
    {
        const string SP_SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO = "usp_Pca_ReadCantidadIngredienteXPlatillo";
        public Pca_PorcionIngredienteDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        public List<Pca_PorcionIngredienteExtendedDto> SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO(Pca_PorcionIngredienteExtendedDto dto)
        {
            string sqlComand = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", SqlDbType.Int, dto.iCveCatPlatillo));

                // The call text is built before execution so that the log line in the catch shows
                // the dish key, or the word null when none was set.
                sqlComand = "usp_Pca_ReadCantidadIngredienteXPlatillo @p_iCveCatPlatillo = " + (dto.iCveCatPlatillo == null ? "null" : dto.iCveCatPlatillo.ToString());

                SqlDataReader sdr = cmd.ExecuteReader();
                List<Pca_PorcionIngredienteExtendedDto> lstResult = new List<Pca_PorcionIngredienteExtendedDto>();
                while (sdr.Read())
                {
                    // Columns are read by position: index 0 is the quantity and index 1 the
                    // ingredient key, so these lines must follow the procedure's column order.
                    int index = 0;
                    Pca_PorcionIngredienteExtendedDto dtomap = new Pca_PorcionIngredienteExtendedDto();
                    dtomap.dCantidad = DBNullToNotNull.GetDecimal(sdr, index++);
                    dtomap.iCveIngrediente = DBNullToNotNull.GetInt(sdr, index++);
                    lstResult.Add(dtomap);
                }
                // Closed before returning so the connection can run another command.
                sdr.Close();

                return lstResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_PorcionIngredienteDao - SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO : " + sqlComand + " | Error: " + e.Message);
                throw e;
            }
        }

    }
}
