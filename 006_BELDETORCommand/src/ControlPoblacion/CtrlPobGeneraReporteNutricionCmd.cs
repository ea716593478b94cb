/*
 * Gathers two independent result sets for a nutrition report: rows from the sala-number query
 * filtered by the DTO given to the constructor, and rows from a report query that takes no input.
 * PerformOperation runs them in order without a transaction, and callers read each list through
 * its own getter afterwards.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao.WebServices;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteNutricionCmd : AbstractCmd
    {

        NumeroSalaExtendedDto numSalaExtDto = new NumeroSalaExtendedDto();
        /// <summary>
        /// Result of the filtered query, replaced on every run.
        /// </summary>
        List<NumeroSalaExtendedDto> listNumeroSalaExtendedDto = new List<NumeroSalaExtendedDto>();
        List<ReporteNutricionDto> listReporteNutricionDto = new List<ReporteNutricionDto>();

        public CtrlPobGeneraReporteNutricionCmd(NumeroSalaExtendedDto dto)
        {
            this.numSalaExtDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobGeneraReporteNutricionCmd";
        }


        protected override string GetArgumentString()
        {
            return this.numSalaExtDto.ToString();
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
            bool bIsSuccessful = false;
            if (this.DatosReporteNutricion())
            {
                if (this.DatosNuevoRepNutricion())
                {
                    bIsSuccessful = true;
                }
            }
            return bIsSuccessful;
        }

        private bool DatosReporteNutricion()
        {
            bool bIsSuccessful = false;

            NumeroSalaDao numeroSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);

            listNumeroSalaExtendedDto = numeroSalaDao.SEARCH_DATOS_REPORTE_CTRL_NUTRICION(numSalaExtDto);

            bIsSuccessful = true;

            return bIsSuccessful;
        }

        private bool DatosNuevoRepNutricion()
        {
            bool bIsSuccessful = false;

            ReporteDao  reporteDao = new ReporteDao(sqlConnection, sqlTransaction);

            // Takes no argument, so the constructor's DTO has no effect on this list.
            listReporteNutricionDto = reporteDao.SEARCH_REPORTE_NUTRICION();

            bIsSuccessful = true;

            return bIsSuccessful;
        }

        public List<NumeroSalaExtendedDto> GetReporteNutricion()
        {
            return this.listNumeroSalaExtendedDto;
        }

        /// <summary>
        /// Returns the empty list created with the field until PerformOperation has replaced it.
        /// </summary>
        public List<ReporteNutricionDto> GetNuevoRepNutricion()
        {
            return this.listReporteNutricionDto;
        }

    }
}
