/*
 * Builds the statistical report. It fetches rows with ReporteDao.SEARCH_REPORTE_ESTADISTICO using
 * the caller's filter DTO. For each row it looks up the room's description by room key through
 * NumeroSalaDao.GET_DESC_SALA_BY_CVE and writes it into the row. The enriched list is returned by
 * GetReporteEstadistico.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dao.WebServices;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteDocumentoEstadisticoCmd : AbstractCmd
    {
        ReporteEstadisticoDto reporteEstadisticoDto = new ReporteEstadisticoDto();
        NumeroSalaDto numesalaDto = new NumeroSalaDto();
        List<ReporteEstadisticoDto> listReporteEstadistico = new List<ReporteEstadisticoDto>();

        public CtrlPobGeneraReporteDocumentoEstadisticoCmd(ReporteEstadisticoDto dto)
        {
            this.reporteEstadisticoDto = dto;

            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobGeneraReporteDocumentoEstadisticoCmd";
        }

        protected override String GetArgumentString()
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
            bool result = false;

            // DatosReporteDocEstadistico reaches only return true, so success here depends only on
            // the queries not throwing.
            if (DatosReporteDocEstadistico())
            { //Se obtiene los datos del reporte
                result = true;
            }

            return result;
        }

        private bool DatosReporteDocEstadistico()
        {
            bool result = false;

            ReporteDao reporteDao = new ReporteDao(sqlConnection, sqlTransaction);
            listReporteEstadistico = reporteDao.SEARCH_REPORTE_ESTADISTICO(reporteEstadisticoDto);

            // A single lookup DTO is reused for every row, with only its sCveNumeroSala
            // overwritten each iteration.
            NumeroSalaDto numsalaDto = new NumeroSalaDto();
            NumeroSalaDao numSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);

            foreach (ReporteEstadisticoDto regEstDto in listReporteEstadistico)
            {
                numsalaDto.sCveNumeroSala = regEstDto.sCveNumeroSala;
                NumeroSalaDto resultSalaDto = numSalaDao.GET_DESC_SALA_BY_CVE(numsalaDto);

                // When no room is found, sDescripcionSala keeps whatever the report query set, and
                // the row stays in the list.
                if (resultSalaDto != null)
                {
                    regEstDto.sDescripcionSala = resultSalaDto.sDescripcion;
                }
                else
                { //'ERROR AL OBTENER LA DESCRIPCIÓN DE LA SALA SE DEJA VACÍO
                }
            }

            // An empty report list still reaches this line and succeeds.
            result = true;
            return result;
        }

        public List<ReporteEstadisticoDto> GetReporteEstadistico()
        {
            return this.listReporteEstadistico;
        }

    } 
}
