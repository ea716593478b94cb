/*
 * Returns the grupos alimenticios from a stored procedure that takes no parameters, reading the
 * iCveCatGrupoAlimenticio and cDescripcion columns by name into Pca_CatGrupoAlimenticioDto
 * objects. The list is empty when no rows come back. A SqlException is logged with the procedure
 * name and rethrown as a plain Exception that carries only its message.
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
    public class Pca_CatGrupoAlimenticioDao : AbstractDao
    {
        #region SP's

        private const string SP_SEARCH_GRUPOS_ALIMENTICIOS = "usp_Pca_ObtenerGruposAlimenticios";

        #endregion

        #region Constructors

        public Pca_CatGrupoAlimenticioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region Public Methods

        public List<Pca_CatGrupoAlimenticioDto> SEARCH_GRUPOS_ALIMENTICIOS()
        {
            String lQuery = "";

            try
            {

                SqlCommand lSqlCommand = GetNewCommand(SP_SEARCH_GRUPOS_ALIMENTICIOS);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lQuery = SP_SEARCH_GRUPOS_ALIMENTICIOS;

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<Pca_CatGrupoAlimenticioDto> lList = new List<Pca_CatGrupoAlimenticioDto>();
                while (lSqlDataReader.Read())
                {
                    Pca_CatGrupoAlimenticioDto dto = new Pca_CatGrupoAlimenticioDto()
                    {
                        iCveCatGrupoAlimenticio = Convert.ToInt16(lSqlDataReader["iCveCatGrupoAlimenticio"]),
                        cDescripcion = Convert.ToString(lSqlDataReader["cDescripcion"])
                    };

                    lList.Add(dto);
                }
                lSqlDataReader.Close();
                return lList;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_CatGrupoAlimenticioDao - SEARCH_GRUPOS_ALIMENTICIOS : " + lQuery + " | Error: " + e.Message);
                // Wrapping the error drops the SqlException type, so callers can only catch
                // Exception.
                throw new Exception(e.Message);
            }
        }

        #endregion
    }
}
