/*
 * Loads two report lists of insured records through AseguradoDao, one from
 * SEARCH_REPORTE_NINO_ASEGURADOS_ASE and one from SEARCH_REPORTE_NINO_ASEGURADOS_AUT. Neither
 * query takes arguments, so the AseguradoExtendedDto passed in is used only by GetArgumentString.
 * PerformOperation runs the Ase query, then the Aut query, and returns true after both. Each list
 * is then read through its own getter.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteRecogeNinoCmd : AbstractCmd
    {
        private AseguradoExtendedDto aseguradoExtDto = new AseguradoExtendedDto();

        private List<AseguradoExtendedDto> listReporteRecogenNinosAse = new List<AseguradoExtendedDto>();
        /// <summary>
        /// Both lists start empty, so a getter called before PerformOperation returns an empty
        /// list.
        /// </summary>
        private List<AseguradoExtendedDto> listReporteRecogenNinosAut = new List<AseguradoExtendedDto>();

        public CtrlPobGeneraReporteRecogeNinoCmd(AseguradoExtendedDto dto)
        {
            this.aseguradoExtDto = dto;
            this.bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "CtrlPobGeneraReporteRecogeNinoCmd";
        }
        protected override string GetArgumentString()
        {
            return this.aseguradoExtDto.ToString();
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

            // The two steps do not depend on each other. The nesting only makes the result true
            // after both have run.
            if (this.DatosReporteRecogenNinosAse())
            {
                if (this.DatosReporteRecogenNinosAut())
                {
                    respuesta = true;
                }

            }
            return respuesta;
        }

        private bool DatosReporteRecogenNinosAse()
        {
            bool respuesta = false;

            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            this.listReporteRecogenNinosAse = aseguradoDao.SEARCH_REPORTE_NINO_ASEGURADOS_ASE();

            respuesta = true;
            return respuesta;
        }

        public List<AseguradoExtendedDto> GetReporteRecogenNinosAse()
        {
            return this.listReporteRecogenNinosAse;
        }

        private bool DatosReporteRecogenNinosAut()
        {
            bool respuesta = false;

            // A separate DAO instance built on the same connection and transaction fields as the
            // first step.
            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            this.listReporteRecogenNinosAut = aseguradoDao.SEARCH_REPORTE_NINO_ASEGURADOS_AUT();

            respuesta = true;
            return respuesta;
        }

        public List<AseguradoExtendedDto> GetReporteRecogenNinosAut()
        {
            return this.listReporteRecogenNinosAut;
        }
    }
}
