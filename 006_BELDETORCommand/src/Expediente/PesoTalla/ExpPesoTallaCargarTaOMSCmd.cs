/*
 * Loads four height reference tables through ExpPesoTallaTablaOmsTaDao, for H and M at 0M and 61M,
 * with no input. Each list starts empty, is replaced by its DAO read in PerformOperation, and is
 * returned by its own getter. Reading a getter before the command runs gives an empty list.
 */
using BELDETOR.Framework.Exceptions;
using System.Collections.Generic;
using BELDETOR.Dao.PesoTalla;
using BELDETOR.Dto.Expediente.PesoTalla;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    public class ExpPesoTallaCargarTaOMSCmd : AbstractCmd
    {
        /// <summary>
        /// Not assigned anywhere in this class, so GetArgumentString returns an empty string.
        /// </summary>
        private ExpPesoTallaTablaTaOmsDto dto;
        private List<ExpPesoTallaTablaTaOmsDto> pTH0M = new List<ExpPesoTallaTablaTaOmsDto>();
        private List<ExpPesoTallaTablaTaOmsDto> pTH61M = new List<ExpPesoTallaTablaTaOmsDto>();
        private List<ExpPesoTallaTablaTaOmsDto> pTM0M = new List<ExpPesoTallaTablaTaOmsDto>();
        private List<ExpPesoTallaTablaTaOmsDto> pTM61M = new List<ExpPesoTallaTablaTaOmsDto>();

        public ExpPesoTallaCargarTaOMSCmd()
        {
        }

        /// <summary>
        /// The name reported here is ExpPesoTallaCargarTaOMSH0Cmd, not the class name.
        /// </summary>
        protected override string GetName()
        {
            return "ExpPesoTallaCargarTaOMSH0Cmd";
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
        /// Returns true once all four reads have returned. An exception from one read leaves the
        /// tables after it unread.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = true;
            ExpPesoTallaTablaOmsTaDao expPesoTallaTablaOmsTaDao = new ExpPesoTallaTablaOmsTaDao(this.sqlConnection, this.sqlTransaction);
            pTH0M = expPesoTallaTablaOmsTaDao.READ_TABLA_TALLA_H_0M();
            pTH61M = expPesoTallaTablaOmsTaDao.READ_TABLA_TALLA_H_61M();
            pTM0M = expPesoTallaTablaOmsTaDao.READ_TABLA_TALLA_M_0M();
            pTM61M = expPesoTallaTablaOmsTaDao.READ_TABLA_TALLA_M_61M();
            return flag;
        }
        public List<ExpPesoTallaTablaTaOmsDto> GetResultTallaH0M()
        {
            return pTH0M;
        }
        public List<ExpPesoTallaTablaTaOmsDto> GetResultTallaH61M()
        {
            return pTH61M;
        }
        public List<ExpPesoTallaTablaTaOmsDto> GetResultTallaM0M()
        {
            return pTM0M;
        }
        public List<ExpPesoTallaTablaTaOmsDto> GetResultTallaM61M()
        {
            return pTM61M;
        }
    }
}
