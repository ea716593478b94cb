/*
 * Searches children by status with NinoDao.SEARCH_NINO_BY_ESTATUS, using the NinoDto passed to the
 * constructor as the filter. The list is kept for the caller to read through GetResultNino.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobBuscarNinoEstatusCmd : AbstractCmd
    {
        NinoDto ninoDto;
        List<NinoDto> listNinoDto;

        public CtrlPobBuscarNinoEstatusCmd(NinoDto dto)
        {
            this.ninoDto = dto;

            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobBuscarNinoEstatusCmd";
        }

        protected override String GetArgumentString()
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
            bool result = true;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            listNinoDto = ninoDao.SEARCH_NINO_BY_ESTATUS(ninoDto);

            return result;
        }

        /// <summary>
        /// Returns whatever the DAO produced. It is null until PerformOperation has run.
        /// </summary>
        public List<NinoDto> GetResultNino()
        {
            return listNinoDto;
        }
    }
}
