/*
 * Gathers two result sets from NinoDao for a child's record report: the report rows, and a second
 * list looked up by CURP. PerformOperation runs ReporteCedula and then AutorizadosXCURP, and each
 * fills its own list field from the same NinoDto. The second runs only if the first reported
 * success. A validation error is added when the pair does not both succeed, and the two getters
 * expose the lists afterwards.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpGeneraReporteCedulaMenorCmd
    /// </summary>
    public class ExpGeneraReporteCedulaMenorCmd : AbstractCmd
    {
        private NinoDto ninoDto;
        /// <summary>
        /// Starts as an empty list, so GetResultReporteCedula returns an empty list rather than
        /// null if PerformOperation has not run.
        /// </summary>
        List<ReporteExpedienteCedulaMenorDto> listRepExpCedulaMenor = new List<ReporteExpedienteCedulaMenorDto>();
        /// <summary>
        /// Filled by the CURP-based search, with the same empty-list default as the report list.
        /// </summary>
        List<ReporteExpedienteCedulaMenorDto> listAutorizadosXCURP = new List<ReporteExpedienteCedulaMenorDto>();

        /// <summary>
        /// ExpGeneraReporteCedulaMenorCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpGeneraReporteCedulaMenorCmd(NinoDto dto)
        {
            ninoDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpGeneraReporteCedulaMenorCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool retorno = false;

            if (ReporteCedula())
            {
                if (AutorizadosXCURP())
                {
                    retorno = true;
                }
            }

            if (!retorno)
            {
                // One generic message covers a failure in either helper, so it does not say which
                // lookup failed.
                AddValidationError("El usuario tiene problemas con su ID.");
            }
            return retorno;
        }

        private bool ReporteCedula()
        {
            bool retorno = false;

            NinoDao ninoDao
                = new NinoDao(sqlConnection, sqlTransaction);

            // The helper reports true once the query returns, so an empty list still counts as
            // success.
            listRepExpCedulaMenor = ninoDao
                .SEARCH_REPORTE_EXP_CEDULA(ninoDto);
            retorno = true;

            return retorno;
        }

        private bool AutorizadosXCURP()
        {
            bool retorno = false;

            NinoDao ninoDao
                = new NinoDao(sqlConnection, sqlTransaction);

            // Uses the same ninoDto as the first query and, like it, reports success however many
            // rows come back.
            listAutorizadosXCURP = ninoDao
                .SEARCH_REPORTE_EXP_CEDULA_X_CURP(ninoDto);
            retorno = true;

            return retorno;
        }

        /// <summary>
        ///  GetResultReporteCedula
        /// </summary>
        /// <returns>Obtiene el resultado</returns>
        public List<ReporteExpedienteCedulaMenorDto> GetResultReporteCedula()
        {
            return listRepExpCedulaMenor;
        }

        /// <summary>
        ///  GetResultAutorizadosXCURP
        /// </summary>
        /// <returns>Obtiene el resultado</returns>
        public List<ReporteExpedienteCedulaMenorDto> GetResultAutorizadosXCURP()
        {
            return listAutorizadosXCURP;
        }
    }
}
