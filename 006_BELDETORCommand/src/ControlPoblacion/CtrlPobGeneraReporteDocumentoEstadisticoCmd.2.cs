/*
 * Fetches the rows of a statistical report by passing the caller's ReporteEstadisticoDto to
 * ReporteDao.SEARCH_REPORTE_ESTADISTICO. PerformOperation delegates to DatosReporteDocEstadistico
 * and returns its result. That helper sets true right after the query, so success depends only on
 * the DAO call returning without an exception. GetReporteEstadistico returns the list the DAO
 * produced, or the initial empty list if the command has not run.
 */
using BELDETOR.Dao.WebServices;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteDocumentoEstadisticoCmd : AbstractCmd
    {
        private ReporteEstadisticoDto reporteEstadisticoDto = new ReporteEstadisticoDto();
        private NumeroSalaDto numesalaDto = new NumeroSalaDto();
        private System.Collections.Generic.List<ReporteEstadisticoDto> listReporteEstadistico = new System.Collections.Generic.List<ReporteEstadisticoDto>();

        public CtrlPobGeneraReporteDocumentoEstadisticoCmd(ReporteEstadisticoDto dto)
        {
            this.reporteEstadisticoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobGeneraReporteDocumentoEstadisticoCmd";
        }

        protected override string GetArgumentString()
        {
            return reporteEstadisticoDto.ToString();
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
            bool bResult = false;
            if (DatosReporteDocEstadistico())
            {
                bResult = true;
            }
            return bResult;
        }

        private bool DatosReporteDocEstadistico()
        {
            bool bResult = false;
            ReporteDao reporteDao = new ReporteDao(this.sqlConnection, this.sqlTransaction);
            // The DAO result replaces the pre-built empty list, so the getter returns exactly what
            // the DAO returned.
            this.listReporteEstadistico = reporteDao.SEARCH_REPORTE_ESTADISTICO(this.reporteEstadisticoDto);
            bResult = true;
            return bResult;
        }

        /// <summary>
        /// Read after PerformOperation to get the report rows.
        /// </summary>
        public List<ReporteEstadisticoDto> GetReporteEstadistico()
        {
            return this.listReporteEstadistico;
        }
    }
}
