/*
 * Reads the attendance records matching the key in an AsistenciaExtendedDto, but only when the
 * current month is not closed and the requested day is not a non-working day. IsValidInput builds
 * a year-plus-two-digit-month key from today and treats a true answer from GET_ESTATUS_MES_ENVIO
 * as a closed month. PerformOperation counts DiaNoLaborable rows for asistenciaDto.dFecha and runs
 * SEARCH_ASISTENCIA_BY_LLAVES only when that count is zero. GetResult returns the list, which
 * stays null when either check fails.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobConsultarAsistenciasCmd : AbstractCmd
    {
        private AsistenciaExtendedDto asistenciaDto = null;
        private List<AsistenciaExtendedDto> listAsistenciaDto = null;

        public CtrlPobConsultarAsistenciasCmd(AsistenciaExtendedDto dto)
        {
            this.asistenciaDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobConsultarAsistenciasCmd";
        }

        protected override string GetArgumentString()
        {
            return asistenciaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            ///////Validación para saber si el mes está cerrado

            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();
            //enviar la fecha de hoy, para validar si el mes está cerrado o no
            bitacoraEnviosDto.sMesInfo = DateTime.Now.Year.ToString() + DateTime.Now.Month.ToString().PadLeft(2, '0');
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto))
            {
                this.AddValidationError("El mes se encuentra cerrado.");
                bResult = false;
            }



            return bResult;
        }

        protected override bool PerformOperation()
        {
            bool bResult = true;
            DiaNoLaborableDao diaNoLaborableDao = new DiaNoLaborableDao(this.sqlConnection, this.sqlTransaction);
            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            DiaNoLaborableDto diaNoLaborableDto = new DiaNoLaborableDto();
            Int64 iResult = 0;

            // .Value requires dFecha to be set; a null date throws InvalidOperationException
            // before any query runs.
            diaNoLaborableDto.dFechaProgramada = asistenciaDto.dFecha.Value;
            iResult = diaNoLaborableDao.COUNT_DIA(diaNoLaborableDto);
            // Any count above zero rejects the day with a validation error and leaves
            // listAsistenciaDto unset.
            if (iResult > 0)
            {
                bResult = false;
                this.AddValidationError("No se puede registrar asistencia para un dia no laborable.");
            }
            else
            {
                this.listAsistenciaDto = asistenciaDao.SEARCH_ASISTENCIA_BY_LLAVES(this.asistenciaDto);
            }

            return bResult;
        }

        /// <summary>
        /// Returns the list from the last successful search, or null.
        /// </summary>
        public List<AsistenciaExtendedDto> GetResult()
        {
            return this.listAsistenciaDto;
        }
    }
}
