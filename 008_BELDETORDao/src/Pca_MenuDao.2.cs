/*
 * Runs three stored procedures on the connection and transaction given to the base class and turns
 * their rows into lists of Pca_MenuDto. SEARCH_MENUS_INTERCAMBIO_TA rebuilds a tree from flat
 * rows: menus, then dishes within each menu, then ingredient portions within each dish. The other
 * two searches return one menu per row, with only its consecutive number filled. Every method logs
 * a SqlException with the call text and then throws it again as a plain Exception.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text;

namespace BELDETOR.Dao
{
    public class Pca_MenuDao : AbstractDao
    {
        #region Constantes
        /// <summary>
        /// Procedure names are used as command text with CommandType.StoredProcedure, so they must
        /// match the names in the database exactly.
        /// </summary>
        private const string SP_READ_MENUS_INTERCAMBIO_TA = "usp_Pca_ReadMenusIntercambioTA";
        private const string SP_SEARCH_MENUS_SERVIDOS_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR = "usp_Pca_SearchMenusServSecPlanInmAnt";
        private const string SP_SEARCH_MENUS_SERVIDOS_NO_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR = "usp_Pca_SearchMenusServNoSecPlanInmAnt";
        #endregion

        #region Constructores
        /// <summary>
        /// The class keeps no state of its own; the connection and transaction go to AbstractDao,
        /// so all three searches run inside whatever transaction the caller passes.
        /// </summary>
        public Pca_MenuDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        #region Métodos
        /// <summary>
        /// Groups rows at three levels: a menu by iConsecutivo, a dish within the menu by tiempo
        /// plus platillo, and a portion within the dish by ingredient. Example: rows
        /// (5,t1,p10,i100), (5,t1,p10,i101), (5,t2,p20,i100) give one menu 5 holding dish p10 with
        /// ingredients 100 and 101, and dish p20 with ingredient 100. If a key repeats, the first
        /// row's values are kept and later values are dropped. The lookups scan the list each time,
        /// so the cost grows with the square of the number of rows.
        /// </summary>
        public List<Pca_MenuDto> SEARCH_MENUS_INTERCAMBIO_TA(int iCveCatRegimenAlimenticio)
        {
            // Holds the call text so the catch block can log the parameter value that was sent.
            String strValoresLog = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_MENUS_INTERCAMBIO_TA);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));
                strValoresLog = "usp_Pca_ReadMenusIntercambioTA @p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio.ToString();

                var objReader = sqlCommand.ExecuteReader();
                List<Pca_MenuDto> lstMenusIntercambioTA = new List<Pca_MenuDto>();
                while (objReader.Read())
                {
                    // Columns are read by position with typed getters, so the procedure must
                    // return them in this order with these exact SQL types: columns 1 and 3 as
                    // smallint, columns 7 and 9 as decimal. A NULL in any column throws.
                    var objGeneric = new
                    {
                        iConsecutivo = objReader.GetInt32(0),
                        iCveCatRegimenAlimenticio = objReader.GetInt16(1),
                        iCveHorarioAlimentacion = objReader.GetInt32(2),
                        iCveCatTiempoAlimentacion = objReader.GetInt16(3),
                        iCveCatPlatillo = objReader.GetInt32(4),
                        cDscripcion = objReader.GetString(5),
                        iCveIngrediente = objReader.GetInt32(6),
                        dCantidad = objReader.GetDecimal(7),
                        iGramos = objReader.GetInt32(8),
                        dkilocalorias = objReader.GetDecimal(9)
                    };
                    // The menu is created only on its first row, so its regime comes from that
                    // row.
                    if (lstMenusIntercambioTA.All(m => m.iConsecutivo != objGeneric.iConsecutivo))
                    {
                        lstMenusIntercambioTA.Add(new Pca_MenuDto()
                        {
                            iConsecutivo = objGeneric.iConsecutivo,
                            iCveCatRegimenAlimenticio = objGeneric.iCveCatRegimenAlimenticio,
                            Lista_Pca_MenuPlatilloDesarrollado = new List<Pca_MenuPlatilloDesarrolladoDto>()
                        });
                    }
                    // The menu is looked up again by consecutive number and regime; later steps
                    // add to the instance that is already in the list.
                    var pca_Minuta = lstMenusIntercambioTA.Single(m => m.iConsecutivo == objGeneric.iConsecutivo
                        && m.iCveCatRegimenAlimenticio == objGeneric.iCveCatRegimenAlimenticio);
                    // A dish is identified by tiempo and platillo together; its horario and
                    // description come from the first row that has that pair.
                    if (!pca_Minuta.Lista_Pca_MenuPlatilloDesarrollado.Any(mpd => mpd.Pca_HorarioAlimentacionDto.iCveCatTiempoAlimentacion
                            == objGeneric.iCveCatTiempoAlimentacion
                        && mpd.Pca_PlatilloDesarrolladoDto.iCveCatPlatillo == objGeneric.iCveCatPlatillo))
                    {
                        pca_Minuta.Lista_Pca_MenuPlatilloDesarrollado.Add(new Pca_MenuPlatilloDesarrolladoDto()
                        {
                            Pca_HorarioAlimentacionDto = new Pca_HorarioAlimentacionDto()
                            {
                                iCveHorarioAlimentacion = objGeneric.iCveHorarioAlimentacion,
                                iCveCatTiempoAlimentacion = objGeneric.iCveCatTiempoAlimentacion
                            },
                            Pca_PlatilloDesarrolladoDto = new Pca_PlatilloDesarrolladoDto()
                            {
                                iCveCatPlatillo = objGeneric.iCveCatPlatillo,
                                Pca_CatPlatilloDto = new Pca_CatPlatilloDto()
                                {
                                    cDescripcion = objGeneric.cDscripcion
                                },
                                Lista_Pca_PorcionIngredienteDto = new List<Pca_PorcionIngredienteDto>()
                            }
                        });
                    }
                    // The menu and dish are found again from the top of the list; the steps above
                    // guarantee both exist, so Single finds exactly one of each.
                    var pca_MenuPlatilloDesarrollado = lstMenusIntercambioTA.Single(m => m.iConsecutivo == objGeneric.iConsecutivo
                            && m.iCveCatRegimenAlimenticio == objGeneric.iCveCatRegimenAlimenticio)
                        .Lista_Pca_MenuPlatilloDesarrollado.Single(mpd => mpd.Pca_HorarioAlimentacionDto.iCveCatTiempoAlimentacion
                            == objGeneric.iCveCatTiempoAlimentacion
                        && mpd.Pca_PlatilloDesarrolladoDto.iCveCatPlatillo == objGeneric.iCveCatPlatillo);
                    // An ingredient already on the dish is skipped, so a repeated ingredient keeps
                    // its first quantity, grams and kilocalories.
                    if (pca_MenuPlatilloDesarrollado.Pca_PlatilloDesarrolladoDto.Lista_Pca_PorcionIngredienteDto.All(pi => 
                                pi.iCveIngrediente != objGeneric.iCveIngrediente))
                    {
                        pca_MenuPlatilloDesarrollado.Pca_PlatilloDesarrolladoDto.Lista_Pca_PorcionIngredienteDto.Add(new Pca_PorcionIngredienteDto(){
                            iCveIngrediente = objGeneric.iCveIngrediente,
                            dCantidad = objGeneric.dCantidad,
                            Pca_IngredienteDto = new Pca_IngredienteDto(){
                                iGramos = objGeneric.iGramos,
                                dKilocalorias = objGeneric.dkilocalorias
                            }
                        });
                    }
                }
                objReader.Close();
                return lstMenusIntercambioTA;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught here; errors from the typed getters or from Single
                // pass through without being logged.
                CommonLogger.EscribeLog("Pca_MenuDao - SEARCH_MENUS_INTERBAMBIO_TA : " + strValoresLog + " | Error: " + ex.Message);
                // Callers get a plain Exception that carries only the SQL error message.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Each row becomes one Pca_MenuDto with only iConsecutivo set, read from the first column
        /// through DBNullToNotNull.GetInt. Rows are not deduplicated, so a repeated consecutive
        /// number appears more than once.
        /// </summary>
        public List<Pca_MenuDto> SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_SECUENCIA(int iCveHorarioAlimentacion)
        {
            String strValoresLog = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MENUS_SERVIDOS_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                strValoresLog = "usp_Pca_SearchMenusServSecPlanInmAnt @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion.ToString();

                var objReader = sqlCommand.ExecuteReader();
                List<Pca_MenuDto> lstMenus = new List<Pca_MenuDto>();
                while (objReader.Read())
                {
                    Pca_MenuDto pca_Menu = new Pca_MenuDto()
                    {
                        iConsecutivo = DBNullToNotNull.GetInt(objReader, 0)
                    };
                    lstMenus.Add(pca_Menu);
                }
                objReader.Close();
                return lstMenus;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MenuDao - SEARCH_MENUS_SERVIDOS_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR : " + strValoresLog + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Same steps as the sequence variant; only the stored procedure differs.
        /// </summary>
        public List<Pca_MenuDto> SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_NO_SECUENCIA(int iCveHorarioAlimentacion)
        {
            String strValoresLog = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MENUS_SERVIDOS_NO_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));
                strValoresLog = "usp_Pca_SearchMenusServNoSecPlanInmAnt @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion.ToString();

                var objReader = sqlCommand.ExecuteReader();
                List<Pca_MenuDto> lstMenus = new List<Pca_MenuDto>();
                while (objReader.Read())
                {
                    Pca_MenuDto pca_Menu = new Pca_MenuDto() { 
                        iConsecutivo = DBNullToNotNull.GetInt(objReader, 0)
                    };
                    lstMenus.Add(pca_Menu);
                }
                objReader.Close();
                return lstMenus;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MenuDao - SEARCH_MENUS_SERVIDOS_NO_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR : " + strValoresLog + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }
        #endregion
    }
}
