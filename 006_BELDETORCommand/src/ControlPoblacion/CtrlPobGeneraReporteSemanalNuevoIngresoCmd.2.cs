/*
 * Fetches one list of NinoExtendedDto rows from
 * NinoDao.SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO, filtered by the DTO passed to the
 * constructor, and exposes it through GetReporteSemanaNuevoIngreso.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteSemanalNuevoIngresoCmd : AbstractCmd
    {
        private NinoExtendedDto reporteNinoExtDto = new NinoExtendedDto();
        /// <summary>
        /// Starts empty, so the getter returns an empty list, not null, before PerformOperation
        /// runs.
        /// </summary>
        private List<NinoExtendedDto> listNinoExt = new List<NinoExtendedDto>();

        public CtrlPobGeneraReporteSemanalNuevoIngresoCmd(NinoExtendedDto dto)
        {
            this.reporteNinoExtDto = dto;
            this.bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "CtrlPobGeneraReporteSemanalNuevoIngresoCmd";
        }
        protected override string GetArgumentString()
        {
            return this.reporteNinoExtDto.ToString();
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

            bool respuesta = false;

            // The single step returns true after its query, so the result depends only on that
            // call completing.
            if (this.DatosReporteSemanalNuevoIngreso())
            {
                respuesta = true;
            }

            return respuesta;
        }

        private bool DatosReporteSemanalNuevoIngreso()
        {
            bool respuesta = false;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            this.listNinoExt = ninoDao.SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO(this.reporteNinoExtDto);

            respuesta = true;
            return respuesta;
        }

        public List<NinoExtendedDto> GetReporteSemanaNuevoIngreso()
        {
            return this.listNinoExt;
        }

    }
}
