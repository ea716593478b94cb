/*
 * Reads the dish and feeding schedule keys returned by a single stored procedure for one
 * developed-menu key, and produces one flat DTO per row.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
	public class Pca_MenuPlatilloDesarrolladoDao:AbstractDao
	{
		#region Constantes
		private const string SP_SEARCH_DISPONIBILIDAD_AGUA_PLATILLO = "usp_Pca_ReadDisponibilidadAguaPlatilloByMinutaRds";
		#endregion

		public Pca_MenuPlatilloDesarrolladoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{
		}

		/// <summary>
		/// Columns are read by name, so their position in the result does not matter. A NULL in
		/// either column becomes 0, so a missing key looks like a zero key. There is no grouping,
		/// so repeated rows give repeated entries.
		/// </summary>
		public List<Pca_MenuPlatilloDesarrolladoDto> READ_DISPONIBILIDAD_FRUTAS_MINUTA_DESARROLLADA(int iCveMinutaDesarrollada)
		{
			string lastExecutedCommand = string.Empty;
			try
			{
				SqlCommand command = GetNewCommand(SP_SEARCH_DISPONIBILIDAD_AGUA_PLATILLO);
				command.CommandType = System.Data.CommandType.StoredProcedure;
				command.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarrollada));

				lastExecutedCommand = SP_SEARCH_DISPONIBILIDAD_AGUA_PLATILLO + @"@p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada;

				SqlDataReader dataReader = command.ExecuteReader();
				List<Pca_MenuPlatilloDesarrolladoDto> plato = new List<Pca_MenuPlatilloDesarrolladoDto>();
				while (dataReader.Read())
				{
					Pca_MenuPlatilloDesarrolladoDto modelo = new Pca_MenuPlatilloDesarrolladoDto()
					{
						Pca_PlatilloDesarrolladoDto = new Pca_PlatilloDesarrolladoDto()
						{
							iCveCatPlatillo = (Convert.IsDBNull(dataReader["CveCatPlatillo"]) ? 0 : Convert.ToInt32(dataReader["CveCatPlatillo"]))
						}
						,iCveHorarioAlimentacion = (Convert.IsDBNull(dataReader["CveHorarioAlimentacion"]) ? 0 : Convert.ToInt32(dataReader["CveHorarioAlimentacion"]))
					};
					plato.Add(modelo);
				}

				dataReader.Close();

				return plato;
			}
			catch (SqlException ex /*Error sql*/)
			{
				// Only SqlException is logged with the call text; conversion errors from
				// Convert.ToInt32 pass through unlogged.
				CommonLogger.EscribeLog("Pca_MenuPlatilloDesarrolladoDao - READ_DISPONIBILIDAD_AGUA_PLATILLO_BY_CLAVE_MINUTA : " + lastExecutedCommand + " | Error: " + ex.Message);
				throw new Exception(ex.Message);
			}
		}
	}
}
