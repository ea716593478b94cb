/*
 * Reads regime catalog data and attendance counts through two stored procedures, mapping rows into
 * Pca_CatRegimenAlimenticioDto and Pca_CatRegimenAlimenticioExtendedDto lists. Both methods build
 * a command with the inherited GetNewCommand, read every row by column name, close the reader
 * after the loop, and return a list that is empty when no rows come back. A caught SqlException is
 * logged together with the call text, then replaced by a plain Exception that carries only its
 * message.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Dao
{
    public class Pca_CatRegimenAlimenticioDao : AbstractDao
    {
        #region "Constants"

        private const string SP_READ_REGIMENES_ALIMENTICIOS =
            "usp_Pca_SearchCatRegimenes";
        private const string SP_READ_ASISTENCIAS_PLANEACION_MANUAL =
          "usp_Pca_ReadAsistenciaPlaneacionManual";

        #endregion

        #region "Constructors"

        public Pca_CatRegimenAlimenticioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region "Public Methods"

        public List<Pca_CatRegimenAlimenticioDto> READ_REGIMENES_ALIMENTICIOS()
        {
            string strError = "";
            try
            {
                SqlCommand spSqlCommand = GetNewCommand(SP_READ_REGIMENES_ALIMENTICIOS);
                spSqlCommand.CommandType = CommandType.StoredProcedure;
                spSqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 1));
                spSqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", 0));
                strError = "usp_Pca_SearchCatRegimenes"
                         + " @p_iTipoConsulta = 1, @p_iCveCatRegimenAlimenticio = 0";
                SqlDataReader oSqlReader = spSqlCommand.ExecuteReader();

                List<Pca_CatRegimenAlimenticioDto> result = new List<Pca_CatRegimenAlimenticioDto>();
                while (oSqlReader.Read())
                {
                    Pca_CatRegimenAlimenticioDto item;
                    item = new Pca_CatRegimenAlimenticioDto();
                    // The key arrives under the alias ClaveRegimenAlimenticio and is narrowed with
                    // Convert.ToInt16, which throws OverflowException for values outside -32768 to
                    // 32767, such as 40000.
                    item.iCveCatRegimenAlimenticio = Convert.ToInt16(oSqlReader["ClaveRegimenAlimenticio"]);
                    item.cDescripcion = Convert.ToString(oSqlReader["Descripcion"]);
                    // Start and end month and day are read as four separate integers; no date is
                    // built or checked here.
                    item.iMesInicial = Convert.ToInt32(oSqlReader["MesInicial"]);
                    item.iDiaInicial = Convert.ToInt32(oSqlReader["DiaInicial"]);
                    item.iMesFinal = Convert.ToInt32(oSqlReader["MesFinal"]);
                    item.iDiaFinal = Convert.ToInt32(oSqlReader["DiaFinal"]);
                    result.Add(item);
                }
                oSqlReader.Close();
                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatRegimenAlimenticioDao - READ_REGIMENES_ALIMENTICIOS : " + strError + " | Error: " + sqlEx.Message);
                throw new System.Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Returns one entry per row for the given iCveConcentradoRaciones, each carrying only the
        /// regime key and a count; no other field of the extended dto is set here.
        /// </summary>
        public List<Pca_CatRegimenAlimenticioExtendedDto> READ_ASISTENCIAS_PLANEACION_MANUAL(int iCveConcentradoRaciones)
        {
            string strError = "";
            try
            {
                SqlCommand spSqlCommand = GetNewCommand(SP_READ_ASISTENCIAS_PLANEACION_MANUAL);
                spSqlCommand.CommandType = CommandType.StoredProcedure;
                spSqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", SqlDbType.Int, iCveConcentradoRaciones));
                strError = "usp_Pca_ReadAsistenciaPlaneacionManual"
                         + " @p_iCveConcentradoRaciones = " + (iCveConcentradoRaciones.ToString());
                SqlDataReader oSqlReader = spSqlCommand.ExecuteReader();

                List<Pca_CatRegimenAlimenticioExtendedDto> result = new List<Pca_CatRegimenAlimenticioExtendedDto>();
                while (oSqlReader.Read())
                {
                    Pca_CatRegimenAlimenticioExtendedDto item;
                    item = new Pca_CatRegimenAlimenticioExtendedDto();
                    item.iCveCatRegimenAlimenticio = Convert.ToInt16(oSqlReader["iCveCatRegimenAlimenticio"]);
                    // Column iAsistentes is stored in iAsistenciasManual; a DBNull in this column
                    // makes Convert.ToInt32 throw InvalidCastException, which the SqlException
                    // handler does not catch.
                    item.iAsistenciasManual = Convert.ToInt32(oSqlReader["iAsistentes"]);
                    result.Add(item);
                }
                oSqlReader.Close();
                return result;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatRegimenAlimenticioDao - READ_ASISTENCIAS_PLANEACION_MANUAL  : " + strError + " | Error: " + sqlEx.Message);
                throw new System.Exception(sqlEx.Message);
            }
        }
        #endregion
    }
}
