/*
 * Lists the platillos for one minuta desarrollada and horario de alimentación through a single
 * stored procedure, copying the clave and description by column name into Pca_CatPlatilloDto
 * objects. Both keys are sent as input parameters and repeated in the log text. A SqlException is
 * logged and replaced by a plain Exception that carries only its message.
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
    public class Pca_CatPlatilloDao : AbstractDao
    {
        #region SP's

        private const string SP_READ_PLATILLOS_SUSTITUCION_INGREDIENTES = "usp_Pca_SearchPlatillosByMinDesAndRegAliAndTiemAli";

        #endregion

        #region Constructors

        public Pca_CatPlatilloDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region Public Methods

        public List<Pca_CatPlatilloDto> READ_PLATILLOS_SUSTITUCION_INGREDIENTES(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion)
        {
            String lQuery = "";

            try
            {

                SqlCommand lSqlCommand = GetNewCommand(SP_READ_PLATILLOS_SUSTITUCION_INGREDIENTES);
                lSqlCommand.CommandType = CommandType.StoredProcedure;
                lSqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                lSqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));

                // Only the log uses this text. Keys 7 and 2, for example, are logged as "...
                // @p_iCveMinutaDesarrollada = 7, @p_iCveHorarioAlimentacion = 2".
                lQuery = "usp_Pca_SearchPlatillosByMinDesAndRegAliAndTiemAli   @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString() +
                    ", @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion.ToString();

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<Pca_CatPlatilloDto> lList = new List<Pca_CatPlatilloDto>();
                while (lSqlDataReader.Read())
                {
                    Pca_CatPlatilloDto dto = new Pca_CatPlatilloDto()
                    {
                        iCveCatPlatillo = (int)Convert.ToInt16(lSqlDataReader["iCveCatPlatillo"]),
                        cDescripcion = Convert.ToString(lSqlDataReader["cDescripcion"])
                    };

                    lList.Add(dto);
                }
                lSqlDataReader.Close();
                return lList;
            }
            catch (SqlException e)
            {
                // Entries are logged under the label SEARCH_PLATILLOS_FOR_MINUTA_REGIMEN_TIEMPO,
                // not under this method's name, so search the log for that label.
                CommonLogger.EscribeLog("Pca_CatPlatilloDao - SEARCH_PLATILLOS_FOR_MINUTA_REGIMEN_TIEMPO : " + lQuery + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        #endregion
    }
}
