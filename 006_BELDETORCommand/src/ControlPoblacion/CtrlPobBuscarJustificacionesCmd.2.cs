/*
 * Lists the justifications for a room, but only while the current month is open in the send log.
 * PerformOperation checks the month first and runs the search only if that month is not closed.
 * Callers should read GetResultBloqueoInscipcion to tell a blocked month from a completed search.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Command;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion {
    public class CtrlPobBuscarJustificacionesCmd : AbstractCmd {

        private JustificacionExtendedDto justificacionExtendedDto;
        private List<JustificacionExtendedDto> listJustificacionExtendedDto;
        /// <summary>
        /// True when the current month was found closed. GetResultBloqueoInscipcion exposes it.
        /// </summary>
        private Boolean bBloqueoInscipcion = false;

        public CtrlPobBuscarJustificacionesCmd(JustificacionExtendedDto dto) {
            this.justificacionExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "CtrlPobBuscarJustificacionesCmd";
        }

        protected override string GetArgumentString() {
            return justificacionExtendedDto.ToString();
        }

        protected override Boolean IsTransactional() {
            return false;
        }

        protected override Boolean IsValidInput() {
            return true;
        }

        protected override Boolean PerformOperation() {
            Boolean bReturn = false;

            // When the month is closed, no search runs, PerformOperation returns false, and the
            // result list stays null.
            if (!BloqueoFechaAsistencia())
            {
                // The boolean returned here only says whether rows were found. It is not read, so
                // an empty search still makes PerformOperation return true.
                BuscarJustificaciones();
                bReturn = true;
            }

            return bReturn;
        }

        private Boolean BuscarJustificaciones() {
            Boolean bReturn = false;
            JustificacionDao justificacionDao = new JustificacionDao(ref sqlConnection, ref sqlTransaction);

            listJustificacionExtendedDto = justificacionDao.SEARCH_JUSTIFICACION_BY_SALA(justificacionExtendedDto);

            if (listJustificacionExtendedDto.Count > 0) {
                bReturn = true;
            }else{
                bReturn = false;
            }

            return bReturn;
        }

        private Boolean BloqueoFechaAsistencia()
        {
            Boolean bReturn = false;
            // Uses the clock's current month, not any date from the request.
            DateTime dFecha = DateTime.Now;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(ref sqlConnection, ref sqlTransaction);
            BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();

            bitacoraEnviosDto.sMesInfo = dFecha.Year.ToString();
            // Pads one-digit months, so month 7 gives "yyyy07" and month 11 gives "yyyy11".
            if (dFecha.Month.ToString().Length < 2)
                bitacoraEnviosDto.sMesInfo = bitacoraEnviosDto.sMesInfo + "0" + dFecha.Month.ToString();
            else
                bitacoraEnviosDto.sMesInfo += dFecha.Month.ToString();

            // The DAO's status is stored in the field and returned, so the getter and
            // PerformOperation see the same value.
            bBloqueoInscipcion = bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto);

            bReturn = bBloqueoInscipcion;

            return bReturn;
        }

        public List<JustificacionExtendedDto> GetResultJustificaciones() {
            return listJustificacionExtendedDto;
        }

        public bool GetResultBloqueoInscipcion()
        {
            return bBloqueoInscipcion;
        }
    }
}
