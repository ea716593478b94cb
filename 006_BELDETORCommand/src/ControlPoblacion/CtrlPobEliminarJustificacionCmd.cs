/*
 * Deletes a child's absence justification for a date. It runs as the one transactional command
 * among these. IsValidInput blocks the delete when the send-log period of the justification's own
 * month is closed. PerformOperation then refuses it if an attendance exists after the
 * justification. Otherwise it calls JustificacionDao.DELETE_JUSTIFICACION. Every refusal is
 * reported through AddValidationError with a false result.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobEliminarJustificacionCmd : AbstractCmd
    {
        JustificacionDto justificacionDto;
        AsistenciaDto asistenciaDto = new AsistenciaDto();

        public CtrlPobEliminarJustificacionCmd(JustificacionDto dto)
        {
            this.justificacionDto = dto;
            // The CURP and date are copied into an AsistenciaDto here because the later-attendance
            // check in PerformOperation takes an attendance DTO, not the justification.
            asistenciaDto.sCURPNino = dto.sCURPNino;
            asistenciaDto.dFecha = dto.dFecha;

            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobEliminarJustificacionCmd";
        }

        protected override String GetArgumentString()
        {
            return justificacionDto.ToString();
        }

        /// <summary>
        /// The only command in this group that reports true, because it is the only one here that
        /// deletes data.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool result = true;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            BitacoraEnviosDto dto = new BitacoraEnviosDto();

            // Builds the yyyyMM key from the justification date, not from today. Month 9 gives the
            // year followed by "09", and month 11 gives the year followed by "11". The cast throws
            // if dFecha is null.
            if (((DateTime)justificacionDto.dFecha).Month < 10)
            {
                dto.sMesInfo = ((DateTime)justificacionDto.dFecha).Year.ToString() + "0" + ((DateTime)justificacionDto.dFecha).Month.ToString();
            }
            else 
            {
                dto.sMesInfo = ((DateTime)justificacionDto.dFecha).Year.ToString() + ((DateTime)justificacionDto.dFecha).Month.ToString();        
            }

            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(dto))
            {
                this.AddValidationError("No se pueden eliminar Justificaciones de meses que ya han sido cerrados");
                result = false;
            }
            return result;
        }

        protected override bool PerformOperation()
        {
            bool result = false;
            
            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            JustificacionDao justificacionDao = new JustificacionDao(sqlConnection, sqlTransaction);

            Boolean asistExists = false;

            // An attendance recorded later than the justification date makes the delete invalid.
            asistExists = asistenciaDao.GET_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION(asistenciaDto);

            if (asistExists)
            {
                this.AddValidationError("No se puede eliminar la justificación debido a que hay una asistencia posterior registrada.");
                result = false;
            }
            else
            {
                // A false result from the DAO is reported as a generic error, so the caller gets
                // false with a message rather than an exception.
                if (justificacionDao.DELETE_JUSTIFICACION(justificacionDto))
                {
                    result = true;
                }
                else
                {
                    this.AddValidationError("Ocurrió un error al intertar eliminar el registro.");
                    result = false;
                }
            
            }

            return result;
        }
    }
}
