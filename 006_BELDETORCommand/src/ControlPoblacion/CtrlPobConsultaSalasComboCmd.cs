/*
 * Loads the room data for the preschool combo inside a transaction, changing a room's minimum age
 * around the query. PerformOperation sets iEdadMinima to 2 and saves it, runs
 * SEARCH_DATOS_CBO_PREESCOLAR with that DTO, then sets it to 43 and saves again. The second update
 * sits outside the try block, so it runs whether or not the first steps threw.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
	public class CtrlPobConsultaSalasComboCmd : AbstractCmd
	{
		public CtrlPobConsultaSalasComboCmd(NumeroSalaExtendedDto dtoNumeroSalaExtendedDto)
		{
			this.dtoNumeroSala = dtoNumeroSalaExtendedDto;
		}

		protected override string GetName()
		{
			return "CtrlPobConsultaSalasComboCmd";
		}

		protected override string GetArgumentString()
		{
			return this.dtoNumeroSala.ToString();
		}

		protected override bool IsTransactional()
		{
			// True because the operation writes twice through UPDATE_NUMERO_SALA_EDAD_MINIMA.
			return true;
		}

		protected override bool IsValidInput()
		{
			return true;
		}

		protected override bool PerformOperation()
		{
			bool result = true;
			NumeroSalaDao numeroSalaDao = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);
			try
			{
				this.dtoNumeroSala.iEdadMinima = 2;
				this.ActualizaNumeroSala(this.dtoNumeroSala);
				this.listNumeroSala = numeroSalaDao.SEARCH_DATOS_CBO_PREESCOLAR(this.dtoNumeroSala);
				result = true;
			}
			catch (Exception ex)
			{
				// The full exception text becomes a validation error; result keeps its initial
				// true.
				base.AddValidationError("Error: " + ex.ToString());
			}
			// Runs after the try/catch, so 43 is written back even when the query failed.
			this.dtoNumeroSala.iEdadMinima = 43;
			this.ActualizaNumeroSala(this.dtoNumeroSala);
			return result;
		}

		private bool ActualizaNumeroSala(NumeroSalaExtendedDto dto)
		{
			bool result = false;
			NumeroSalaDao numeroSalaDao = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);
			result = numeroSalaDao.UPDATE_NUMERO_SALA_EDAD_MINIMA(dto);
			return result;
		}

		public List<NumeroSalaDto> GetResultSalas()
		{
			return this.listNumeroSala;
		}

		private NumeroSalaExtendedDto dtoNumeroSala = new NumeroSalaExtendedDto();

		/// <summary>
		/// Starts empty, so GetResultSalas gives an empty list rather than null when the query
		/// throws.
		/// </summary>
		private List<NumeroSalaDto> listNumeroSala = new List<NumeroSalaDto>();
	}
}
