/*
 * Finds the substitute ingredients for one original ingredient through
 * usp_Pca_SearchCatIngredientesSustitucionByGrupoSustitucion, returning one DTO per row with the
 * substitute key and description.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class Pca_CatIngredienteSustitucionDao : AbstractDao
    {
        private const string SP_SEARCH_INGREDIENTES_SUSTITUCION = "usp_Pca_SearchCatIngredientesSustitucionByGrupoSustitucion";

        public Pca_CatIngredienteSustitucionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        public List<Pca_CatIngredienteSustitucionDto> SEARCH_INGREDIENTES_SUSTITUCION(int iCveIngrediente)
        {
            string sSQL = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_INGREDIENTES_SUSTITUCION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIngredienteOriginal", iCveIngrediente));

                // Example: key 15 gives log text ending in @p_iCveIngredienteOriginal = 15.
                sSQL = SP_SEARCH_INGREDIENTES_SUSTITUCION + " @p_iCveIngredienteOriginal = " + iCveIngrediente;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                List<Pca_CatIngredienteSustitucionDto> list = new List<Pca_CatIngredienteSustitucionDto>();

                while (dataReader.Read())
                {
                    // Columns are read by name; CveCatIngredienteSustitucion goes through
                    // Convert.ToInt32, which throws InvalidCastException on DBNull.
                    Pca_CatIngredienteSustitucionDto oPca_CatGrupoAlimenticio = new Pca_CatIngredienteSustitucionDto
                    {
                        iCveCatIngredienteSustitucion = Convert.ToInt32(dataReader["CveCatIngredienteSustitucion"]),
                        cDescripcion = Convert.ToString(dataReader["Descripcion"])
                    };

                    list.Add(oPca_CatGrupoAlimenticio);
                }

                dataReader.Close();

                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_CatIngredienteSustitucionDao - SEARCH_INGREDIENTES_SUSTITUCION : " + sSQL + " | Error: " + e.Message);
                // Wrapped in a plain Exception, so callers cannot catch a SqlException from this
                // method.
                throw new Exception(e.Message);
            }
        }
    }
}
