/*
 * Fetches a child's entry and exit attendance records in two DAO searches using the same request
 * DTO. It then rewrites each record's time string into an hours:minutes form. The two lists are
 * exposed separately through GetResultEntradas and GetResultSalidas.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion {
    public class CtrlPobBuscarEntradaSalidaCmd : AbstractCmd {
        private AsistenciaExtendedDto asistenciaExtendedDto;
        private List<AsistenciaExtendedDto> listAsistenciaEntradaDto;
        private List<AsistenciaExtendedDto> listAsistenciaSalidaDto;

        public CtrlPobBuscarEntradaSalidaCmd(AsistenciaExtendedDto dto) {
            this.asistenciaExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "CtrlPobBuscarEntradaSalidaCmd";
        }

        protected override string GetArgumentString() {
            return asistenciaExtendedDto.ToString();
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
            AsistenciaDao asistenciaDao = new AsistenciaDao(ref sqlConnection, ref sqlTransaction);

            // Both searches run before any formatting, and both lists stay null until
            // PerformOperation runs.
            listAsistenciaEntradaDto = asistenciaDao.SEARCH_ENTRADAS(asistenciaExtendedDto);
            listAsistenciaSalidaDto = asistenciaDao.SEARCH_SALIDAS(asistenciaExtendedDto); 

            if (listAsistenciaEntradaDto.Count > 0) {
                foreach (AsistenciaExtendedDto asistencia in listAsistenciaEntradaDto) {
                    // Inserts a colon after the first two characters, so "0830" becomes "08:30".
                    // Characters past the fourth are dropped, and a string shorter than four
                    // characters makes Substring throw. The records returned by the DAO are
                    // changed in place.
                    asistencia.sHora = asistencia.sHora.Substring(0, 2) + ":" + asistencia.sHora.Substring(2, 2);
                }
            }

            if (listAsistenciaSalidaDto.Count > 0) {
                foreach (AsistenciaExtendedDto asistencia in listAsistenciaSalidaDto) {
                    // Same reformatting as for entries, applied to the exit records.
                    asistencia.sHora = asistencia.sHora.Substring(0, 2) + ":" + asistencia.sHora.Substring(2, 2);
                }
            }

            return bReturn;
        }

        public List<AsistenciaExtendedDto> GetResultEntradas() {
            return listAsistenciaEntradaDto;
        }

        public List<AsistenciaExtendedDto> GetResultSalidas() {
            return listAsistenciaSalidaDto;
        }
    }
}
