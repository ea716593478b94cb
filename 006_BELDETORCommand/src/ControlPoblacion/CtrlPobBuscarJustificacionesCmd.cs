/*
 * Looks up the justifications of a room, but only when the current month is not locked in the send
 * log. PerformOperation first calls BloqueoFechaAsistencia, which builds the current year-month
 * key, asks BitacoraEnviosDao for that month's status and stores it. Only when the month is
 * unlocked does it run the room search. Callers then read the rows through
 * GetResultJustificaciones and the lock flag through GetResultBloqueoInscipcion.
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
	public class CtrlPobBuscarJustificacionesCmd : AbstractCmd
	{
		public CtrlPobBuscarJustificacionesCmd(JustificacionExtendedDto dto)
		{
			this.justificacionExtendedDto = dto;
			this.bIsEncrypted = true;
		}

		protected override string GetName()
		{
			return "CtrlPobBuscarJustificacionesCmd";
		}

		protected override string GetArgumentString()
		{
			return this.justificacionExtendedDto.ToString();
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
			// When the month is locked, the search is skipped, the list stays null and false is
			// returned. Otherwise true is returned even if the search finds no rows.
			if (!this.BloqueoFechaAsistencia())
			{
				this.BuscarJustificaciones();
				flag = true;
			}
			return flag;
		}

		private bool BuscarJustificaciones()
		{
			bool result = false;
			JustificacionDao justificacionDao = new JustificacionDao(this.sqlConnection, this.sqlTransaction);
			this.listJustificacionExtendedDto = justificacionDao.SEARCH_JUSTIFICACION_BY_SALA(this.justificacionExtendedDto);
			// True only when at least one justification row comes back.
			if (this.listJustificacionExtendedDto.Count > 0)
			{
				result = true;
			}
			else
			{
				result = false;
			}
			return result;
		}

		private bool BloqueoFechaAsistencia()
		{
			bool result = false;
			DateTime now = DateTime.Now;
			BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
			BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();
			// Builds a six-character yyyyMM key from local time by zero-padding one-digit months:
			// month 3 appends "03" to the year, and month 11 appends "11".
			bitacoraEnviosDto.sMesInfo = now.Year.ToString();
			if (now.Month.ToString().Length < 2)
			{
				bitacoraEnviosDto.sMesInfo = bitacoraEnviosDto.sMesInfo + "0" + now.Month.ToString();
			}
			else
			{
				bitacoraEnviosDto.sMesInfo += now.Month.ToString();
			}
			// Cached in the field so the caller can tell a locked month apart from an empty search
			// after execution.
			this.bBloqueoInscipcion = bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto);
			result = this.bBloqueoInscipcion;
			return result;
		}

		public List<JustificacionExtendedDto> GetResultJustificaciones()
		{
			return this.listJustificacionExtendedDto;
		}

		public bool GetResultBloqueoInscipcion()
		{
			return this.bBloqueoInscipcion;
		}

		private JustificacionExtendedDto justificacionExtendedDto;

		/// <summary>
		/// Null until the search runs, and still null when the month is locked.
		/// </summary>
		private List<JustificacionExtendedDto> listJustificacionExtendedDto;

		private bool bBloqueoInscipcion = false;
	}
}
