/*
 * Passes the caller's NinoDto unchanged to NinoDao.SEARCH_NINO_BY_ESTATUS and holds the returned
 * list for GetResultNino. No validation or filtering happens here, and the constructor sets the
 * inherited bIsEncrypted flag.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobBuscarNinoEstatusCmd : AbstractCmd
    {
        private NinoDto ninoDto = null;
        private List<NinoDto> listNinoDto = null;

        public CtrlPobBuscarNinoEstatusCmd(NinoDto dto)
        {
            this.ninoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobBuscarNinoEstatusCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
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
            bool bResult = true;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            // The DAO's list is stored as is, so the getter yields null until this runs.
            listNinoDto = ninoDao.SEARCH_NINO_BY_ESTATUS(ninoDto);
            return bResult;
        }

        public List<NinoDto> GetResultNino()
        {
            return this.listNinoDto;
        }
    }
}
