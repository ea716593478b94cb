/*
 * Fetches the children of a room whose CURP or name match the given filter. The constructor keeps
 * the NinoExtendedDto, PerformOperation passes it to NinoDao.SEARCH_NINO_CURP_NOMBRE_BY_SALA on
 * the command's connection and transaction, and GetResultNino returns the list afterwards.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Util;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
	public class CtrlPobBuscarNinoSalaCmd : AbstractCmd
	{
		public CtrlPobBuscarNinoSalaCmd(NinoExtendedDto dto)
		{
			this.ninoExtendedDto = dto;
			this.bIsEncrypted = true;
		}

		protected override string GetName()
		{
			return "CtrlPobBuscarNinoSalaCmd";
		}

		protected override string GetArgumentString()
		{
			return this.ninoExtendedDto.ToString();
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
			// Reports success no matter how many children match; an empty list is not a failure.
			bool result = true;
			NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
			this.listNinoExtendedDto = ninoDao.SEARCH_NINO_CURP_NOMBRE_BY_SALA(this.ninoExtendedDto);
			return result;
		}

		public List<NinoExtendedDto> GetResultNino()
		{
			return this.listNinoExtendedDto;
		}

		private NinoExtendedDto ninoExtendedDto;

		/// <summary>
		/// Null until PerformOperation has run.
		/// </summary>
		private List<NinoExtendedDto> listNinoExtendedDto;
	}
}
