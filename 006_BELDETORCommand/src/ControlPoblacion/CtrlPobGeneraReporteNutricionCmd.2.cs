/*
 * Runs two independent reads for a nutrition report. The first gets NumeroSalaDao rows filtered by
 * the NumeroSalaExtendedDto given to the constructor, and the second is a ReporteDao query that
 * takes no input. PerformOperation runs them in that order and returns true once both complete.
 * Callers then read each list through its own getter.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.WebServices;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteNutricionCmd : AbstractCmd
    {
        private NumeroSalaExtendedDto numSalaExtDto = new NumeroSalaExtendedDto();

        /// <summary>
        /// Both lists start empty, so a getter called before PerformOperation returns an empty list
        /// rather than null.
        /// </summary>
        private List<NumeroSalaExtendedDto> listNumeroSalaExtendedDto = new List<NumeroSalaExtendedDto>();
        private List<ReporteNutricionDto> listReporteNutricionDto = new List<ReporteNutricionDto>();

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

            bool respuesta = false;

            if (this.DatosReporteNutricion())
            {
                if (this.DatosNuevoRepNutricion())
                {
                    respuesta = true;
                }
            }
            return respuesta;
        }

        private bool DatosReporteNutricion()
        {
            bool respuesta = false;

            NumeroSalaDao numSalaDao = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);
            // This is the only query that uses the constructor's DTO.
            this.listNumeroSalaExtendedDto = numSalaDao.SEARCH_DATOS_REPORTE_CTRL_NUTRICION(this.numSalaExtDto);

            respuesta = true;
            return respuesta;
        }

        public List<NumeroSalaExtendedDto> GetReporteNutricion()
        {
            return this.listNumeroSalaExtendedDto;
        }

        private bool DatosNuevoRepNutricion()
        {
            bool respuesta = false;

            ReporteDao repoDao = new ReporteDao(this.sqlConnection, this.sqlTransaction);
            // Takes no filter, so numSalaExtDto has no effect on this list.
            this.listReporteNutricionDto = repoDao.SEARCH_REPORTE_NUTRICION();

            respuesta = true;
            return respuesta;
        }

        public List<ReporteNutricionDto> GetNuevoRepNutricion()
        {
            return this.listReporteNutricionDto;
        }
    }
}
