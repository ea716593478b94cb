/*
 * Reads, for one developed minuta, the platillo and horario keys returned by a stored procedure,
 * as a list of Pca_MenuPlatilloDesarrolladoDto; a SqlException is logged and then thrown again as
 * a plain Exception.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_MenuPlatilloDesarrolladoDao : AbstractDao
    {
        #region Constantes
        /// <summary>
        /// Name of the stored procedure that the single method below runs.
        /// </summary>
        private const string SP_SEARCH_DISPONIBILIDAD_AGUA_PLATILLO = "usp_Pca_ReadDisponibilidadAguaPlatilloByMinutaRds";
        #endregion

        #region Constructores
        public Pca_MenuPlatilloDesarrolladoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region Métodos
        /// <summary>
        /// Each row becomes one DTO with no grouping. Columns are read by name, so the procedure
        /// must return CveCatPlatillo and CveHorarioAlimentacion. A DBNull in either column becomes
        /// 0, so a 0 key means the column was empty rather than that a 0 value was stored. The
        /// horario key goes on the menu-dish DTO itself, and the platillo key goes on its nested
        /// Pca_PlatilloDesarrolladoDto.
        /// </summary>
        public List<Pca_MenuPlatilloDesarrolladoDto> READ_DISPONIBILIDAD_FRUTAS_MINUTA_DESARROLLADA(int iCveMinutaDesarrollada)
        {
            String strValoresLog = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_DISPONIBILIDAD_AGUA_PLATILLO);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));
                strValoresLog = "usp_Pca_ReadDisponibilidadAguaPlatilloByMinutaRds" 
                        + "@p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString();

                var objReader = sqlCommand.ExecuteReader();
                List<Pca_MenuPlatilloDesarrolladoDto> lstPca_MenuPlatilloDesarrolladoDto = new List<Pca_MenuPlatilloDesarrolladoDto>();
                while (objReader.Read())
                {
                    Pca_MenuPlatilloDesarrolladoDto pca_MenuPlatilloDesarrolladoDto =
                    new Pca_MenuPlatilloDesarrolladoDto()
                    {
                        Pca_PlatilloDesarrolladoDto = new Pca_PlatilloDesarrolladoDto()
                        {
                            iCveCatPlatillo = DBNull.Value.Equals(objReader["CveCatPlatillo"]) 
                                    ? 0 : Convert.ToInt32(objReader["CveCatPlatillo"])
                        },
                        iCveHorarioAlimentacion = DBNull.Value.Equals(objReader["CveHorarioAlimentacion"]) 
                                    ? 0 : Convert.ToInt32(objReader["CveHorarioAlimentacion"])
                    };
                    lstPca_MenuPlatilloDesarrolladoDto.Add(pca_MenuPlatilloDesarrolladoDto);
                }
                objReader.Close();
                return lstPca_MenuPlatilloDesarrolladoDto;
            }
            catch (SqlException ex)
            {
                // The logged call text lets the failing minuta key be found in the log; the
                // original exception type is not passed on, only its message.
                CommonLogger.EscribeLog("Pca_MenuPlatilloDesarrolladoDao - READ_DISPONIBILIDAD_AGUA_PLATILLO_BY_CLAVE_MINUTA : " 
                    + strValoresLog + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }
        #endregion
    }
}
