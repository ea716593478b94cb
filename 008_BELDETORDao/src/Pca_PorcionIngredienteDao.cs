/*
 * Looks up the quantity of each ingredient for one dish key through a stored procedure. It returns
 * one Pca_PorcionIngredienteExtendedDto per row, with only dCantidad and iCveIngrediente filled.
 */
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_PorcionIngredienteDao : AbstractDao
    {
        #region Nombres Stored Procedure
        private const string SP_SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO = "usp_Pca_ReadCantidadIngredienteXPlatillo";
        #endregion
        #region Constructor
        public Pca_PorcionIngredienteDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }
        #endregion

        #region "Metodos Consulta"

        #region Métodos Leer/Consultar
        public List<Pca_PorcionIngredienteExtendedDto> SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO(Pca_PorcionIngredienteExtendedDto dto)
        {
            string _sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                #region "Parameters"
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatPlatillo", System.Data.SqlDbType.Int, dto.iCveCatPlatillo));
                // _sQuery is used only in the error log, and a null key prints as the word null.
                // For example, key 15 gives 'usp_Pca_ReadCantidadIngredienteXPlatillo
                // @p_iCveCatPlatillo = 15'.
                _sQuery = "usp_Pca_ReadCantidadIngredienteXPlatillo @p_iCveCatPlatillo = " +
                    (dto.iCveCatPlatillo == null ? "null" : dto.iCveCatPlatillo.ToString());

                #endregion

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_PorcionIngredienteExtendedDto> lstPca_PorcionIngredienteExtendedDto = new List<Pca_PorcionIngredienteExtendedDto>();
                Pca_PorcionIngredienteExtendedDto nuevo;
                while (dr.Read())
                {
                    // Columns are read by position, and the counter restarts at 0 for each row.
                    // The procedure must return the quantity first and the ingredient key second;
                    // reordering its select changes which value lands in which field.
                    int i = 0;
                    nuevo = new Pca_PorcionIngredienteExtendedDto();
                    nuevo.dCantidad = DBNullToNotNull.GetDecimal(dr, i++);
                    nuevo.iCveIngrediente = DBNullToNotNull.GetInt(dr, i++);
                    lstPca_PorcionIngredienteExtendedDto.Add(nuevo);
                }
                // Closing the reader before returning frees the connection for the next command. A
                // SqlConnection allows one open reader at a time unless MARS is enabled.
                dr.Close();
                return lstPca_PorcionIngredienteExtendedDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_PorcionIngredienteDao - SEARCH_CANTIDAD_INGREDIENTE_X_PLATILLO" + " : " + _sQuery + " | Error: " + ex.Message);
                // Logs the failing call text, then rethrows the same SqlException to the caller.
                throw ex;
            }
        }
        #endregion

        #endregion //Fin Metodos Consulta
    }
}
