/*
 * Checks whether children can move up to the next preschool room and lists the children proposed
 * for the move. PerformOperation first looks at room "111" of the unit and delegation taken from
 * Constants. It records a validation error when that room exists, the child's room is "111", the
 * room has capacity and the registration date is after the unit's cycle end. It then calls
 * GetSalasPropuestas, which works out the month's last day, the next-month key and the target
 * room, and queries the candidate children. Failures are reported only as validation errors; the
 * returned flag stays true.
 */
using Microsoft.VisualBasic;
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using Constants = BELDETOR.Framework.Util.Constants;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
	public class CtrlPobConsultarCambioSalaPreescolarCmd : AbstractCmd
	{
		public CtrlPobConsultarCambioSalaPreescolarCmd(SalaNinoDto dtoSalaNinoDto)
		{
			this.dtoSalasNino = dtoSalaNinoDto;
			this.bIsEncrypted = true;
		}

		protected override string GetName()
		{
			return "CtrlPobConsultarCambioSalaPreescolarCmd";
		}

		protected override string GetArgumentString()
		{
			return this.dtoSalasNino.ToString();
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
			bool result = true;
			SalaDao salaDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
			UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);
			// The same room "111" key fills two DTOs: one for the existence check and one for the
			// capacity lookup.
			this.dtoSalasNinoConstant.sCveNumeroSala = "111";
			this.dtoSalasNinoConstant.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
			this.dtoSalasNinoConstant.sCveDelegacion = Constants.gsCveDelegacion;
			this.dtoSala.sCveNumeroSala = "111";
			this.dtoSala.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
			this.dtoSala.sCveDelegacion = Constants.gsCveDelegacion;
			long existeSala = salaDao.GET_EXISTE_SALA_EN_UNIDAD(this.dtoSalasNinoConstant);
			this.returnDtoSala = salaDao.GET_CAPACIDAD_POR_SALA(this.dtoSala);
			// dtoUnidad is passed with default values and replaced by the DAO's result, which
			// supplies dFechaFinCiclo.
			this.dtoUnidad = unidadDao.GET_VARIABLES_INFO(this.dtoUnidad);
			if (existeSala == 1L && this.dtoSalasNino.sCveNumeroSala == "111" && this.returnDtoSala.iCapacidad > 0 && this.dtoSalasNino.dFechaRegistro > this.dtoUnidad.dFechaFinCiclo)
			{
				base.AddValidationError("Su fecha de terminación de curso no es válida. Verifique la fecha para poder hacer los cambios de sala.");
			}
			// result is already true, so the return value does not depend on whether candidates
			// were found.
			if (this.GetSalasPropuestas())
			{
				result = true;
			}
			return result;
		}

		private bool GetSalasPropuestas()
		{
			bool result = false;
			SalaDao salaDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
			SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
			DateTime dUltimoDiaMes = this.dtoSalasNino.dFechaRegistro;
			// Last day of the registration month: a February registration in a leap year gives day
			// 29.
			int day = DateTime.DaysInMonth(dUltimoDiaMes.Year, dUltimoDiaMes.Month);
			dUltimoDiaMes = new DateTime(dUltimoDiaMes.Year, dUltimoDiaMes.Month, day);
			// Next month through VB DateAdd, then formatted as yyyyMM. Month 9 becomes "09", and
			// month 12 rolls over to "01" of the next year.
			DateTime dMesSiguiente = DateAndTime.DateAdd(DateInterval.Month, 1.0, this.dtoSalasNino.dFechaRegistro);
			string sMesSiguiente = "";
			string sAnio = dMesSiguiente.Year.ToString();
			string sMes = dMesSiguiente.Month.ToString();
			if (sMes.Length == 1)
			{
				sMes = "0" + sMes;
			}
			sMesSiguiente = sAnio + sMes;
			string sSalaMaxima = "";
			string sUltimaSalaConCapacidad = "";
			string sSalaPorAsignar = "";
			sSalaMaxima = Convert.ToString(salaDao.COUNT_MAX_SALA());
			sUltimaSalaConCapacidad = Convert.ToString(salaDao.COUNT_MAX_SALA_CAP());
			// sCveNumeroSala must be numeric text, or Convert.ToInt32 throws. The target is the
			// child's room plus one, capped at the highest room: room 3 with a maximum of 5 gives
			// 4, and room 5 stays 5.
			sSalaPorAsignar = Convert.ToString(Convert.ToInt32(this.dtoSalasNino.sCveNumeroSala) + 1);
			if (Convert.ToInt32(sSalaPorAsignar) > Convert.ToInt32(sSalaMaxima))
			{
				sSalaPorAsignar = sSalaMaxima;
			}
			// When the target is beyond the last room with capacity, an error is recorded but the
			// query below still runs.
			if (Convert.ToInt32(sSalaPorAsignar) > Convert.ToInt32(sUltimaSalaConCapacidad))
			{
				base.AddValidationError("No se puede realizar el proceso de cambio de salas. \n \rVerifique la capacidad de sus salas, ya que tiene capacidad instalada insuficiente.");
			}
			this.dtoSalasNinoExtended.dUltimodDiaMes = dUltimoDiaMes;
			this.dtoSalasNinoExtended.sCveNumeroSala = this.dtoSalasNino.sCveNumeroSala;
			this.dtoSalasNinoExtended.sCveTurno = this.dtoSalasNino.sCveTurno;
			this.dtoSalasNinoExtended.sMesIngreso = this.dtoSalasNino.sMesIngreso;
			this.dtoSalasNinoExtended.sCveSalaPorAsignar = sSalaPorAsignar;
			this.dtoSalasNinoExtended.sCveUltimaSalaConcapacidad = sUltimaSalaConCapacidad;
			// Fixed to "111", the same room checked in PerformOperation.
			this.dtoSalasNinoExtended.sSalaPC = "111";
			this.dtoSalasNinoExtended.sMesSiguiente = sMesSiguiente;
			this.listSalasNinoExtended = salaNinoDao.SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR(this.dtoSalasNinoExtended);
			// True only when at least one child row is returned.
			if (this.listSalasNinoExtended.Count > 0)
			{
				result = true;
			}
			return result;
		}

		public List<SalaNinoExtendedDto> GetSalasPropuestasPreescolar()
		{
			return this.listSalasNinoExtended;
		}

		private SalaNinoDto dtoSalasNino;

		private SalaNinoDto dtoSalasNinoConstant = new SalaNinoDto();

		private SalaDto dtoSala = new SalaDto();

		private SalaDto returnDtoSala = new SalaDto();

		private UnidadDto dtoUnidad = new UnidadDto();

		private SalaNinoExtendedDto dtoSalasNinoExtended = new SalaNinoExtendedDto();

		private List<SalaNinoExtendedDto> listSalasNinoExtended = new List<SalaNinoExtendedDto>();
	}
}
