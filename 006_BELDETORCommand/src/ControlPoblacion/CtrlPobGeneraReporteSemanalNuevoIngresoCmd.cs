/*
 * Runs one query for newly enrolled children, filtered by the DTO passed to the constructor, and
 * keeps the rows for GetReporteSemanaNuevoIngreso. No transaction is used and the input is not
 * validated.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteSemanalNuevoIngresoCmd : AbstractCmd
    {
        NinoExtendedDto reporteNinoExtDto = new NinoExtendedDto();
        List<NinoExtendedDto> listNinoExt = new List<NinoExtendedDto>();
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

        /// <summary>
        /// Succeeds whenever the single query step returns, which it does once the DAO call
        /// completes without throwing.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bIsSuccessful = false;
            if (this.DatosReporteSemanalNuevoIngreso())
            {
                bIsSuccessful = true;
            }
            return bIsSuccessful;
        }

        private bool DatosReporteSemanalNuevoIngreso()
        {
            bool bIsSuccessful = false;

            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            // The whole constructor DTO is passed as the filter, so the fields it carries decide
            // which children come back.
            listNinoExt = ninoDao.SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO(reporteNinoExtDto);

            bIsSuccessful = true;

            return bIsSuccessful;
        }

        public List<NinoExtendedDto> GetReporteSemanaNuevoIngreso()
        {
            return this.listNinoExt;
        }
    }
}
