/*
 * Reads the food-regimen catalog and the manual attendance per regimen for one ration summary,
 * each through a stored procedure. Each method builds its command with input parameters, maps the
 * result rows by column name into DTOs and closes the reader. On SqlException it logs the call
 * text and rethrows a plain Exception.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class Pca_CatRegimenAlimenticioDao : AbstractDao
    {
        //Sp's
        private const String SP_READ_REGIMENES_ALIMENTICIOS = "usp_Pca_SearchCatRegimenes";
        private const String SP_READ_ASISTENCIAS_PLANEACION_MANUAL = "usp_Pca_ReadAsistenciaPlaneacionManual";

        /// <summary>
        /// Only forwards the caller's connection and transaction to AbstractDao, which leaves their
        /// lifetime and commit to the caller.
        /// </summary>
        public Pca_CatRegimenAlimenticioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Each row gives a regimen with its start and end month and day. The list is empty when
        /// the procedure returns no rows.
        /// </summary>
        public List<Pca_CatRegimenAlimenticioDto> READ_REGIMENES_ALIMENTICIOS()
        {
            string queryString = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_READ_REGIMENES_ALIMENTICIOS);
                cmd.CommandType = CommandType.StoredProcedure;
                // The query type is fixed at 1 and the regimen key at 0, and the log string
                // repeats these literals.
                cmd.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 1));
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", 0));
                queryString = "usp_Pca_SearchCatRegimenes @p_iTipoConsulta = 1, @p_iCveCatRegimenAlimenticio = 0";

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_CatRegimenAlimenticioDto> items = new List<Pca_CatRegimenAlimenticioDto>();

                while (dr.Read())
                {
                    // The key goes through Convert.ToInt16, so a value outside the short range
                    // throws OverflowException. A DBNull in any numeric column throws
                    // InvalidCastException; neither exception is a SqlException, so neither is
                    // logged here.
                    var Item = new Pca_CatRegimenAlimenticioDto
                        {
                            iCveCatRegimenAlimenticio = Convert.ToInt16(dr["ClaveRegimenAlimenticio"]),
                            cDescripcion = Convert.ToString(dr["Descripcion"]),
                            iMesInicial = Convert.ToInt32(dr["MesInicial"]),
                            iDiaInicial = Convert.ToInt32(dr["DiaInicial"]),
                            iMesFinal = Convert.ToInt32(dr["MesFinal"]),
                            iDiaFinal = Convert.ToInt32(dr["DiaFinal"])
                        };

                    items.Add(Item);
                }
                dr.Close();
                return items;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatRegimenAlimenticioDao - READ_REGIMENES_ALIMENTICIOS : " + queryString + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }
        }
        /// <summary>
        /// Returns one entry per row for the given summary key, pairing a regimen key with its
        /// attendance count. The list is empty when the key has no rows.
        /// </summary>
        public List<Pca_CatRegimenAlimenticioExtendedDto> READ_ASISTENCIAS_PLANEACION_MANUAL(Int32 iCveConcentradoRaciones)
        {
            string queryString = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_READ_ASISTENCIAS_PLANEACION_MANUAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", SqlDbType.Int, iCveConcentradoRaciones));
                queryString = "usp_Pca_ReadAsistenciaPlaneacionManual @p_iCveConcentradoRaciones = " + iCveConcentradoRaciones;

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_CatRegimenAlimenticioExtendedDto> items = new List<Pca_CatRegimenAlimenticioExtendedDto>();

                while (dr.Read())
                {
                    // The column iAsistentes goes into iAsistenciasManual. The other fields of the
                    // extended DTO are not set by this read.
                    var Item = new Pca_CatRegimenAlimenticioExtendedDto
                    {
                        iCveCatRegimenAlimenticio = Convert.ToInt16(dr["iCveCatRegimenAlimenticio"]),
                        iAsistenciasManual = Convert.ToInt32(dr["iAsistentes"])
                    };

                    items.Add(Item);
                }
                dr.Close();
                return items;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("Pca_CatRegimenAlimenticioDao - READ_ASISTENCIAS_PLANEACION_MANUAL  : " + queryString + " | Error: " + sqlEx.Message);
                // Only the SqlException message is kept; its type and stack trace are lost to
                // callers.
                throw new Exception(sqlEx.Message);
            }
        } 
    }
}
