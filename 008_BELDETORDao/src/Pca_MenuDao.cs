/*
 * Reads menu data through three stored procedures, using the connection and transaction given to
 * the constructor. One method turns a flat result set into a tree of menus, their dishes and each
 * dish's ingredient portions. The other two return bare lists of menu consecutive numbers for a
 * feeding schedule key. Every method builds the call text first, so that a SqlException can be
 * logged with it and rethrown as a plain Exception.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Text;

namespace BELDETOR.Dao
{
	public class Pca_MenuDao : AbstractDao
	{
		#region Constantes
		private const string SP_READ_MENUS_INTERCAMBIO_TA = "usp_Pca_ReadMenusIntercambioTA";
		private const string SP_SEARCH_MENUS_SERVIDOS_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR = "usp_Pca_SearchMenusServSecPlanInmAnt";
		private const string SP_SEARCH_MENUS_SERVIDOS_NO_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR = "usp_Pca_SearchMenusServNoSecPlanInmAnt";
		#endregion

		/// <summary>
		/// Keeps no state of its own; both values go to AbstractDao, whose GetNewCommand and
		/// NewInputParameter every method here uses.
		/// </summary>
		public Pca_MenuDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{
		}

		#region METODOS PUBLICOS

		/// <summary>
		/// Groups rows at three levels: menu by iConsecutivo, dish by meal time plus dish key, and
		/// ingredient by iCveIngrediente. For example, rows (menu 1, time 3, dish 10, ingredient
		/// 5), (1, 3, 10, 6) and (1, 4, 11, 5) give one menu holding dish 10 with ingredients 5 and
		/// 6, and dish 11 with ingredient 5. An empty result gives an empty list.
		/// </summary>
		public List<Pca_MenuDto> SEARCH_MENUS_INTERCAMBIO_TA(int iCveCatRegimenAlimenticio)
		{
			string lastExecutedCommand = string.Empty;
			try
			{
				SqlCommand command = GetNewCommand(SP_READ_MENUS_INTERCAMBIO_TA);
				command.CommandType = System.Data.CommandType.StoredProcedure;
				command.Parameters.Add(NewInputParameter("@p_iCveCatRegimenAlimenticio", iCveCatRegimenAlimenticio));

				// Set before execution so the catch block can log the call even when ExecuteReader
				// itself fails.
				lastExecutedCommand = SP_READ_MENUS_INTERCAMBIO_TA + " @p_iCveCatRegimenAlimenticio = " + iCveCatRegimenAlimenticio;

				SqlDataReader dataReader = command.ExecuteReader();
				List<Pca_MenuDto> lstMenus = new List<Pca_MenuDto>();
				while (dataReader.Read())
				{
					// Columns are read by position in this fixed order, so the procedure's column
					// order and SQL types must match; the typed getters throw on NULL or a
					// different type, and those errors are not SqlException, so they escape the
					// catch unlogged.
					int index = 0;
					var objGeneric = new
					{
						iConsecutivo = dataReader.GetInt32(index++),
						iCveCatRegimenAlimenticio = dataReader.GetInt16(index++),
						iCveHorarioAlimentacion = dataReader.GetInt32(index++),
						iCveCatTiempoAlimentacion = dataReader.GetInt16(index++),
						iCveCatPlatillo = dataReader.GetInt32(index++),
						cDscripcion = dataReader.GetString(index++),
						iCveIngrediente = dataReader.GetInt32(index++),
						dCantidad = dataReader.GetDecimal(index++),
						iGramos = dataReader.GetInt32(index++),
						dkilocalorias = dataReader.GetDecimal(index)
					};

					// A menu is created only the first time its consecutive number appears; later
					// rows add to it.
					if (lstMenus.All(m => m.iConsecutivo != objGeneric.iConsecutivo))
					{
						lstMenus.Add(new Pca_MenuDto
						{
							iConsecutivo = objGeneric.iConsecutivo
							,iCveCatRegimenAlimenticio = objGeneric.iCveCatRegimenAlimenticio
							,Lista_Pca_MenuPlatilloDesarrollado = new List<Pca_MenuPlatilloDesarrolladoDto>()
						});
					}

					// Single matches on both consecutive and regime, and it throws if no menu or
					// more than one menu matches.
					Pca_MenuDto modeloMenu = lstMenus.Single(m => m.iConsecutivo == objGeneric.iConsecutivo && m.iCveCatRegimenAlimenticio == objGeneric.iCveCatRegimenAlimenticio);
					// The same dish at two meal times becomes two entries; the schedule key and
					// the description are taken from the first row seen.
					if (!modeloMenu.Lista_Pca_MenuPlatilloDesarrollado.Any(mpd => mpd.Pca_HorarioAlimentacionDto.iCveCatTiempoAlimentacion == objGeneric.iCveCatTiempoAlimentacion && mpd.Pca_PlatilloDesarrolladoDto.iCveCatPlatillo == objGeneric.iCveCatPlatillo))
					{
						modeloMenu.Lista_Pca_MenuPlatilloDesarrollado.Add(new Pca_MenuPlatilloDesarrolladoDto
						{
							Pca_HorarioAlimentacionDto = new Pca_HorarioAlimentacionDto
							{
								iCveHorarioAlimentacion = objGeneric.iCveHorarioAlimentacion,
								iCveCatTiempoAlimentacion = objGeneric.iCveCatTiempoAlimentacion
							},
							Pca_PlatilloDesarrolladoDto = new Pca_PlatilloDesarrolladoDto
							{
								iCveCatPlatillo = objGeneric.iCveCatPlatillo
								,
								Pca_CatPlatilloDto = new Pca_CatPlatilloDto
								{
									cDescripcion = objGeneric.cDscripcion
								}
							,
								Lista_Pca_PorcionIngredienteDto = new List<Pca_PorcionIngredienteDto>()
							}
						});
					}

					// Looks up the same menu and dish again; both exist at this point because of
					// the two steps above.
					Pca_MenuPlatilloDesarrolladoDto modeloPlaDes = lstMenus.Single(m => m.iConsecutivo == objGeneric.iConsecutivo && m.iCveCatRegimenAlimenticio == objGeneric.iCveCatRegimenAlimenticio).Lista_Pca_MenuPlatilloDesarrollado.Single(mpd => mpd.Pca_HorarioAlimentacionDto.iCveCatTiempoAlimentacion == objGeneric.iCveCatTiempoAlimentacion && mpd.Pca_PlatilloDesarrolladoDto.iCveCatPlatillo == objGeneric.iCveCatPlatillo);
					// Only the first row for an ingredient within a dish is kept, so a repeated
					// ingredient key with another quantity is dropped.
					if (modeloPlaDes.Pca_PlatilloDesarrolladoDto.Lista_Pca_PorcionIngredienteDto.All(pi => pi.iCveIngrediente != objGeneric.iCveIngrediente))
					{
						modeloPlaDes.Pca_PlatilloDesarrolladoDto.Lista_Pca_PorcionIngredienteDto.Add(new Pca_PorcionIngredienteDto
						{
							iCveIngrediente = objGeneric.iCveIngrediente,
							dCantidad = objGeneric.dCantidad,
							Pca_IngredienteDto = new Pca_IngredienteDto
							{
								iGramos = objGeneric.iGramos,
								dKilocalorias = objGeneric.dkilocalorias
							}
						});
					}

				}

				dataReader.Close();

				return lstMenus;
			}
			catch (SqlException ex /*Error sql*/)
			{
				// Callers receive a general Exception carrying only the message, without the
				// SqlException type or its error numbers.
				CommonLogger.EscribeLog("Pca_MenuDao - SEARCH_MENUS_INTERBAMBIO_TA : " + lastExecutedCommand + " | Error: " + ex.Message);
				throw new Exception(ex.Message);
			}

		}

		/// <summary>
		/// Returns one DTO per row, with only iConsecutivo set, from column 0 via
		/// DBNullToNotNull.GetInt; there is no grouping, so a repeated number appears repeatedly.
		/// </summary>
		public List<Pca_MenuDto> SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_SECUENCIA(int iCveHorarioAlimentacion)
		{
			string lastExecutedCommand = string.Empty;
			try
			{
				SqlCommand command = GetNewCommand(SP_SEARCH_MENUS_SERVIDOS_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR);
				command.CommandType = System.Data.CommandType.StoredProcedure;
				command.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));

				lastExecutedCommand = SP_SEARCH_MENUS_SERVIDOS_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR + " @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion;

				SqlDataReader dataReader = command.ExecuteReader();
				List<Pca_MenuDto> lstModelosMenuDto = new List<Pca_MenuDto>();
				while (dataReader.Read())
				{
					Pca_MenuDto modelo = new Pca_MenuDto
					{
						iConsecutivo = DBNullToNotNull.GetInt(dataReader, 0)
					};
					lstModelosMenuDto.Add(modelo);
				}

				dataReader.Close();

				return lstModelosMenuDto;
			}
			catch (SqlException ex /*Error sql*/)
			{
				CommonLogger.EscribeLog("Pca_MenuDao - SEARCH_MENUS_SERVIDOS_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR : " + lastExecutedCommand + " | Error: " + ex.Message);
				throw new Exception(ex.Message);
			}
		}

		/// <summary>
		/// Same shape as the sequence variant; only the procedure called differs, and its rows are
		/// mapped identically.
		/// </summary>
		public List<Pca_MenuDto> SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_NO_SECUENCIA(int iCveHorarioAlimentacion)
		{
			string lastExecutedCommand = string.Empty;
			try
			{
				SqlCommand command = GetNewCommand(SP_SEARCH_MENUS_SERVIDOS_NO_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR);
				command.CommandType = System.Data.CommandType.StoredProcedure;
				command.Parameters.Add(NewInputParameter("@p_iCveHorarioAlimentacion", iCveHorarioAlimentacion));

				lastExecutedCommand = SP_SEARCH_MENUS_SERVIDOS_NO_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR + " @p_iCveHorarioAlimentacion = " + iCveHorarioAlimentacion;

				SqlDataReader dataReader = command.ExecuteReader();
				List<Pca_MenuDto> lstModelosMenuDto = new List<Pca_MenuDto>();
				while (dataReader.Read())
				{
					Pca_MenuDto modelo = new Pca_MenuDto
					{
						iConsecutivo = DBNullToNotNull.GetInt(dataReader, 0)
					};
					lstModelosMenuDto.Add(modelo);
				}

				dataReader.Close();

				return lstModelosMenuDto;
			}
			catch (SqlException ex /*Error sql*/)
			{
				CommonLogger.EscribeLog("Pca_MenuDao - SEARCH_MENUS_SERVIDOS_NO_SECUENCIA_PLANEACION_INMEDIATA_ANTERIOR : " + lastExecutedCommand + " | Error: " + ex.Message);
				throw new Exception(ex.Message);
			}
		}

		#endregion
	}
}
