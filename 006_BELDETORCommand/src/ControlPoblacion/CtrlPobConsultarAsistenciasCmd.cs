/*
 * Loads attendance records for the keys in an AsistenciaExtendedDto. IsValidInput first rejects
 * the request when the current calendar month is marked closed in the send log. PerformOperation
 * then refuses dates registered as non-working days. Only when both checks pass does it query
 * AsistenciaDao.SEARCH_ASISTENCIA_BY_LLAVES. GetResult exposes the records.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobConsultarAsistenciasCmd : AbstractCmd
    {
        AsistenciaExtendedDto asistenciaDto;
        List<AsistenciaExtendedDto> listAsistenciaDto;

        public CtrlPobConsultarAsistenciasCmd(AsistenciaExtendedDto dto)
        {
            this.asistenciaDto = dto;

            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobConsultarAsistenciasCmd";
        }

        protected override String GetArgumentString()
        {
            return asistenciaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool result = true;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            BitacoraEnviosDto dto = new BitacoraEnviosDto();

            // The period key is the four-digit current year followed by the two-digit current
            // month, so month 7 becomes "07" after the year digits. The check uses today's month,
            // not the month of asistenciaDto.dFecha.
            dto.sMesInfo = DateTime.Now.Year.ToString() + DateTime.Now.Month.ToString().PadLeft(2, '0');

            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(dto))
            {
                this.AddValidationError("El mes se encuentra cerrado.");
                result = false;
            }
            return result;
        }

        protected override bool PerformOperation()
        {
            bool result = true;
            DiaNoLaborableDao diaNoLaborableDao = new DiaNoLaborableDao(sqlConnection, sqlTransaction);
            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            BELDETOR.Dto.DiaNoLaborableDto diaNoLaborableDto = new BELDETOR.Dto.DiaNoLaborableDto();
            long countDia = 0;

            // dFecha is cast to DateTime, so a missing date throws here before any query runs.
            diaNoLaborableDto.dFechaProgramada = (DateTime)asistenciaDto.dFecha;

            countDia = diaNoLaborableDao.COUNT_DIA(diaNoLaborableDto);

            // Any non-working-day row for the date blocks the search. listAsistenciaDto then stays
            // null, and GetResult returns null.
            if (countDia > 0)
            {
                result = false;
                this.AddValidationError("No se puede registrar asistencia para un dia no laborable.");
            }
            else
            {
                listAsistenciaDto = asistenciaDao.SEARCH_ASISTENCIA_BY_LLAVES(this.asistenciaDto);
            }

            return result;
        }

        public List<AsistenciaExtendedDto> GetResult()
        {
            return this.listAsistenciaDto;
        }
    }
}
