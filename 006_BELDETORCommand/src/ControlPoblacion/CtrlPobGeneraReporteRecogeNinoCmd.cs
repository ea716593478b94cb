/*
 * Fetches two lists of insured people for a report on who collects children, one from the ASE
 * query and one from the AUT query. Neither query takes input; the DTO given to the constructor
 * only feeds the log argument string. PerformOperation runs both queries in order without a
 * transaction, and each list is read back through its own getter.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteRecogeNinoCmd : AbstractCmd
    {
        /// <summary>
        /// Not passed to either query; only GetArgumentString reads it.
        /// </summary>
        AseguradoExtendedDto aseguradoExtDto = new AseguradoExtendedDto();
        List<AseguradoExtendedDto> listReporteRecogenNinosAse = new List<AseguradoExtendedDto>();
        List<AseguradoExtendedDto> listReporteRecogenNinosAut = new List<AseguradoExtendedDto>();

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
            bool bIsSuccessful = false;

            if (this.DatosReporteRecogenNinosAse())
            {
                if (this.DatosReporteRecogenNinosAut())
                {
                    bIsSuccessful = true;
                }
            }

            return bIsSuccessful;
        }

        private bool DatosReporteRecogenNinosAse()
        {
            bool bIsSuccessful = false;

            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            listReporteRecogenNinosAse = aseguradoDao.SEARCH_REPORTE_NINO_ASEGURADOS_ASE();

            bIsSuccessful = true;

            return bIsSuccessful;
        }

        private bool DatosReporteRecogenNinosAut()
        {
            bool bIsSuccessful = false;

            // A second DAO instance on the same connection; the two steps share nothing but the
            // connection and transaction.
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            listReporteRecogenNinosAut = aseguradoDao.SEARCH_REPORTE_NINO_ASEGURADOS_AUT();

            bIsSuccessful = true;

            return bIsSuccessful;
        }

        /// <summary>
        /// Both getters return the empty lists created with the fields until PerformOperation
        /// replaces them.
        /// </summary>
        public List<AseguradoExtendedDto> GetReporteRecogenNinosAse()
        {
            return this.listReporteRecogenNinosAse;
        }

        public List<AseguradoExtendedDto> GetReporteRecogenNinosAut()
        {
            return this.listReporteRecogenNinosAut;
        }
    }
}
