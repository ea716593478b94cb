/*
 * Loads six reference tables in a single run through ExpPesoTallaTablaOmsPeDao: weight for 0 in H
 * and M, and IMC for 2 and 5 in H and M. It takes no input and calls the six reads in a fixed
 * order. Each table has its own getter. Every list starts empty, so a getter called before
 * PerformOperation returns an empty list, not null.
 */
using BELDETOR.Framework.Exceptions;
using System.Collections.Generic;
using BELDETOR.Dao.PesoTalla;
using BELDETOR.Dto.Expediente.PesoTalla;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    public class ExpPesoTallaCargarPeOMSCmd : AbstractCmd
    {
        /// <summary>
        /// Not assigned anywhere in this class, so GetArgumentString returns an empty string.
        /// </summary>
        private ExpPesoTallaTablaPeOmsDto dto;
        private List<ExpPesoTallaTablaPeOmsDto> tablaP_0H = new List<ExpPesoTallaTablaPeOmsDto>();
        private List<ExpPesoTallaTablaPeOmsDto> tablaP_0M = new List<ExpPesoTallaTablaPeOmsDto>();
        private List<ExpPesoTallaTablaPeOmsDto> tablaIMC_2H = new List<ExpPesoTallaTablaPeOmsDto>();
        private List<ExpPesoTallaTablaPeOmsDto> tablaIMC_2M = new List<ExpPesoTallaTablaPeOmsDto>();
        private List<ExpPesoTallaTablaPeOmsDto> tablaIMC_5H = new List<ExpPesoTallaTablaPeOmsDto>();
        private List<ExpPesoTallaTablaPeOmsDto> tablaIMC_5M = new List<ExpPesoTallaTablaPeOmsDto>();
        
        public ExpPesoTallaCargarPeOMSCmd()
        {
        }

        protected override string GetName()
        {
            return "ExpPesoTallaCargarPeOMSCmd";
        }

        protected override string GetArgumentString()
        {
            return dto == null ? string.Empty : dto.ToString();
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
        /// Returns true once all six reads have returned. An exception from any read stops the
        /// rest, so the later tables keep their previous contents.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = true;
            ExpPesoTallaTablaOmsPeDao expPesoTallaTablaOmsPeDao = new ExpPesoTallaTablaOmsPeDao(this.sqlConnection, this.sqlTransaction);
            tablaP_0H = expPesoTallaTablaOmsPeDao.READ_TABLA_PESO_H0();
            tablaP_0M = expPesoTallaTablaOmsPeDao.READ_TABLA_PESO_M0();
            tablaIMC_2H = expPesoTallaTablaOmsPeDao.READ_TABLA_IMC_H2();
            tablaIMC_2M = expPesoTallaTablaOmsPeDao.READ_TABLA_IMC_M2();
            tablaIMC_5H = expPesoTallaTablaOmsPeDao.READ_TABLA_IMC_H5();
            tablaIMC_5M = expPesoTallaTablaOmsPeDao.READ_TABLA_IMC_M5();
            return flag;
        }

        /// <summary>
        /// Table filled by READ_TABLA_PESO_H0.
        /// </summary>
        public List<ExpPesoTallaTablaPeOmsDto> GetResult_Peso0H()
        {
            return tablaP_0H;
        }
        /// <summary>
        /// Table filled by READ_TABLA_PESO_M0.
        /// </summary>
        public List<ExpPesoTallaTablaPeOmsDto> GetResult_Peso0M()
        {
            return tablaP_0M;
        }
        /// <summary>
        /// Table filled by READ_TABLA_IMC_H2.
        /// </summary>
        public List<ExpPesoTallaTablaPeOmsDto> GetResult_IMC2H()
        {
            return tablaIMC_2H;
        }
        /// <summary>
        /// Table filled by READ_TABLA_IMC_M2.
        /// </summary>
        public List<ExpPesoTallaTablaPeOmsDto> GetResult_IMC2M()
        {
            return tablaIMC_2M;
        }
        /// <summary>
        /// Table filled by READ_TABLA_IMC_H5.
        /// </summary>
        public List<ExpPesoTallaTablaPeOmsDto> GetResult_IMC5H()
        {
            return tablaIMC_5H;
        }
        /// <summary>
        /// Table filled by READ_TABLA_IMC_M5.
        /// </summary>
        public List<ExpPesoTallaTablaPeOmsDto> GetResult_IMC5M()
        {
            return tablaIMC_5M;
        }
    }
}
