/*
 * Searches the children of a room by CURP and name through NinoDao, passing the caller's DTO
 * straight through as the filter. PerformOperation always reports success, and GetResultNino
 * returns what the DAO produced.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.ControlPoblacion {
    public class CtrlPobBuscarNinoSalaCmd : AbstractCmd {

        private NinoExtendedDto ninoExtendedDto;
        /// <summary>
        /// Null until PerformOperation runs, then whatever the DAO search returned.
        /// </summary>
        private List<NinoExtendedDto> listNinoExtendedDto;

        public CtrlPobBuscarNinoSalaCmd(NinoExtendedDto dto) {
            this.ninoExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "CtrlPobBuscarNinoSalaCmd";
        }

        protected override string GetArgumentString() {
            return ninoExtendedDto.ToString();
        }

        protected override Boolean IsTransactional() {
            return false;
        }

        protected override Boolean IsValidInput() {
            Boolean bReturn = true;

            return bReturn;
        }

        protected override Boolean PerformOperation() {
            Boolean bReturn = true;
            NinoDao ninoDao = new NinoDao(ref sqlConnection, ref sqlTransaction);

            // All filtering happens in the DAO; this command adds no checks or post-processing.
            listNinoExtendedDto = ninoDao.SEARCH_NINO_CURP_NOMBRE_BY_SALA(ninoExtendedDto);
            
            return bReturn;
        }

        public List<NinoExtendedDto> GetResultNino() {
            return listNinoExtendedDto;
        }
    }
}
