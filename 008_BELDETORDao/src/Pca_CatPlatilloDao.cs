/*
 * Lists the dishes for one developed menu and one meal time through
 * usp_Pca_SearchPlatillosByMinDesAndRegAliAndTiemAli, mapping iCveCatPlatillo and cDescripcion by
 * name into one DTO per row.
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
    public class Pca_CatPlatilloDao : AbstractDao
    {
        private const string SP_READ_PLATILLOS_SUSTITUCION_INGREDIENTES = "usp_Pca_SearchPlatillosByMinDesAndRegAliAndTiemAli";

        public Pca_CatPlatilloDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        public List<Pca_CatPlatilloDto> READ_PLATILLOS_SUSTITUCION_INGREDIENTES(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion)
        {
            String sSQL = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_PLATILLOS_SUSTITUCION_INGREDIENTES);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));

                // Example: keys 4 and 2 give log text ending in @p_iCveMinutaDesarrollada = 4,
                // @p_iCveHorarioAlimentacion = 2.
                sSQL = "usp_Pca_SearchPlatillosByMinDesAndRegAliAndTiemAli " +
                    "  @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada + ", @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<Pca_CatPlatilloDto> lstPca_CatPlatilloDtos = new List<Pca_CatPlatilloDto>();

                while (dataReader.Read())
                {
                    // The dish key is narrowed with Convert.ToInt16, so a value above 32767 throws
                    // OverflowException, outside the SqlException handler.
                    Pca_CatPlatilloDto oPca_CatPlatilloDto = new Pca_CatPlatilloDto
                    {
                        iCveCatPlatillo = Convert.ToInt16(dataReader["iCveCatPlatillo"]),
                        cDescripcion = Convert.ToString(dataReader["cDescripcion"])
                    };

                    lstPca_CatPlatilloDtos.Add(oPca_CatPlatilloDto);
                }

                dataReader.Close();

                return lstPca_CatPlatilloDtos;
            }
            catch (SqlException e)
            {
                // The log label reads SEARCH_PLATILLOS_FOR_MINUTA_REGIMEN_TIEMPO, so that is the
                // text to search for when tracing failures of this method.
                CommonLogger.EscribeLog("Pca_CatPlatilloDao - SEARCH_PLATILLOS_FOR_MINUTA_REGIMEN_TIEMPO : " + sSQL + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }
    }
}
