/*
 * Reads the food-group catalog from usp_Pca_ObtenerGruposAlimenticios, mapping columns
 * iCveCatGrupoAlimenticio and cDescripcion by name into one DTO per row.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_CatGrupoAlimenticioDao : AbstractDao
    {
        private const string SP_SEARCH_GRUPOS_ALIMENTICIOS = "usp_Pca_ObtenerGruposAlimenticios";

        public Pca_CatGrupoAlimenticioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        public List<Pca_CatGrupoAlimenticioDto> SEARCH_GRUPOS_ALIMENTICIOS()
        {
            string sSQL = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_GRUPOS_ALIMENTICIOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // The procedure name alone serves as the log text, since the call takes no
                // parameters.
                sSQL = SP_SEARCH_GRUPOS_ALIMENTICIOS;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                List<Pca_CatGrupoAlimenticioDto> list = new List<Pca_CatGrupoAlimenticioDto>();

                while (dataReader.Read())
                {
                    // Convert.ToInt16 throws OverflowException for keys outside the short range
                    // and InvalidCastException on DBNull; neither is caught here.
                    Pca_CatGrupoAlimenticioDto saCatGrupoAlimenticio = new Pca_CatGrupoAlimenticioDto
                    {
                        iCveCatGrupoAlimenticio = Convert.ToInt16(dataReader["iCveCatGrupoAlimenticio"]),
                        cDescripcion = Convert.ToString(dataReader["cDescripcion"])
                    };

                    list.Add(saCatGrupoAlimenticio);
                }

                dataReader.Close();

                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_CatGrupoAlimenticioDao - SEARCH_GRUPOS_ALIMENTICIOS : " + sSQL + " | Error: " + e.Message);
                // The SqlException is logged and rethrown as a plain Exception holding only its
                // message.
                throw new Exception(e.Message);
            }
        }
    }
}
