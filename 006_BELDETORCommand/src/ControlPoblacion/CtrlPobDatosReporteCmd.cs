/*
 * Gathers statistical report data by passing the ReporteEstadisticoDto filter to
 * ReporteDao.SEARCH_RECOGE_DATOS_REPORTE from the web-services DAO namespace. PerformOperation
 * forwards DatosRecogeDatos' outcome, and GetRecogeDatos returns the rows afterwards.
 */
using BELDETOR.Command;
using BELDETOR.Dao.WebServices;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Util;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
	public class CtrlPobDatosReporteCmd : AbstractCmd
	{
		public CtrlPobDatosReporteCmd(ReporteEstadisticoDto dto)
		{
			this.reporteEstadisticoDto = dto;
			this.bIsEncrypted = true;
		}

		protected override string GetName()
		{
			return "CtrlPobDatosReporteCmd";
		}

		protected override string GetArgumentString()
		{
			return this.reporteEstadisticoDto.ToString();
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
			if (this.DatosRecogeDatos())
			{
				flag = true;
			}
			return flag;
		}

		private bool DatosRecogeDatos()
		{
			bool result = false;
			ReporteDao reporteDao = new ReporteDao(this.sqlConnection, this.sqlTransaction);
			this.listDatosReporteDto = reporteDao.SEARCH_RECOGE_DATOS_REPORTE(this.reporteEstadisticoDto);
			// Set without checking the rows, so the command reports success even when the report
			// is empty; an exception from the DAO is not caught here.
			result = true;
			return result;
		}

		public List<DatosReporteDto> GetRecogeDatos()
		{
			return this.listDatosReporteDto;
		}

		private ReporteEstadisticoDto reporteEstadisticoDto = new ReporteEstadisticoDto();

		/// <summary>
		/// Starts empty but is replaced by whatever the DAO returns.
		/// </summary>
		private List<DatosReporteDto> listDatosReporteDto = new List<DatosReporteDto>();
	}
}
