/*
 * Searches preschool rooms with the given SalaExtendedDto as filter through
 * SalaDao.SEARCH_SALA_PREESCOLAR, and keeps the rows for GetResultSalaPreescolar.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
	public class CtrlPobBuscarSalaPreescolarCmd : AbstractCmd
	{
		public CtrlPobBuscarSalaPreescolarCmd(SalaExtendedDto dto)
		{
			// Unlike the neighbouring search commands, this constructor leaves bIsEncrypted
			// unchanged.
			this.salaExtendedDto = dto;
		}

		protected override string GetName()
		{
			return "CtrlPobBuscarSalaPreescolarCmd";
		}

		protected override string GetArgumentString()
		{
			return this.salaExtendedDto.ToString();
		}

		protected override bool IsTransactional()
		{
			return false;
		}

		protected override bool IsValidInput()
		{
			return true;
		}

		protected override bool PerformOperation()
		{
			bool flag = false;
			SalaDao salaDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
			this.listSalaExtendedDto = salaDao.SEARCH_SALA_PREESCOLAR(this.salaExtendedDto);
			// Success means at least one room row came back. An empty list yields false but is
			// still stored and returned by GetResultSalaPreescolar.
			if (this.listSalaExtendedDto.Count > 0)
			{
				flag = true;
			}
			else
			{
				flag = false;
			}
			return flag;
		}

		public List<SalaExtendedDto> GetResultSalaPreescolar()
		{
			return this.listSalaExtendedDto;
		}

		private SalaExtendedDto salaExtendedDto;

		private List<SalaExtendedDto> listSalaExtendedDto;
	}
}
