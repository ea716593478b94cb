/*
 * Lists the substitute ingredients for one original ingredient clave through a single stored
 * procedure, copying each row by column name into a Pca_CatIngredienteSustitucionDto. No rows give
 * an empty list rather than null. A SqlException is logged with the call text and rethrown as a
 * plain Exception that carries only its message.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_CatIngredienteSustitucionDao : AbstractDao
    {
        #region SP's

        private const string SP_SEARCH_INGREDIENTES_SUSTITUCION = "usp_Pca_SearchCatIngredientesSustitucionByGrupoSustitucion";

        #endregion

        #region Constructors

        public Pca_CatIngredienteSustitucionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region Public Methods

        public List<Pca_CatIngredienteSustitucionDto> SEARCH_INGREDIENTES_SUSTITUCION(int iCveIngrediente)
        {
            String lQuery = "";

            try
            {

                SqlCommand lSqlCommand = GetNewCommand(SP_SEARCH_INGREDIENTES_SUSTITUCION);
                lSqlCommand.CommandType = CommandType.StoredProcedure;
                lSqlCommand.Parameters.Add(NewInputParameter("@p_iCveIngredienteOriginal", iCveIngrediente));

                // Only the log uses this text. For a clave of 15 it reads
                // "usp_Pca_SearchCatIngredientesSustitucionByGrupoSustitucion
                // @p_iCveIngredienteOriginal = 15".
                lQuery = "usp_Pca_SearchCatIngredientesSustitucionByGrupoSustitucion @p_iCveIngredienteOriginal = " + iCveIngrediente.ToString();

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<Pca_CatIngredienteSustitucionDto> lList = new List<Pca_CatIngredienteSustitucionDto>();
                while (lSqlDataReader.Read())
                {
                    Pca_CatIngredienteSustitucionDto dto = new Pca_CatIngredienteSustitucionDto()
                    {
                        iCveCatIngredienteSustitucion = Convert.ToInt32(lSqlDataReader["CveCatIngredienteSustitucion"]),
                        cDescripcion = Convert.ToString(lSqlDataReader["Descripcion"])
                    };

                    lList.Add(dto);
                }
                lSqlDataReader.Close();
                return lList;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_CatIngredienteSustitucionDao - SEARCH_INGREDIENTES_SUSTITUCION : " + lQuery + " | Error: " + e.Message);
                // Callers see only the message text; the SQL error number and the SqlException
                // type are lost.
                throw new Exception(e.Message);
            }
        }

        #endregion
    }
}
