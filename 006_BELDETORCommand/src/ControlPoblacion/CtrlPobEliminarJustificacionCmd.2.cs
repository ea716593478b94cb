/*
 * Deletes a justification, refusing when its month is closed or when a later attendance exists for
 * the child. The constructor copies the CURP and date from the JustificacionDto into a separate
 * AsistenciaDto used for the later-attendance check. IsValidInput turns dFecha into a
 * year-plus-month key for GET_ESTATUS_MES_ENVIO and adds an error when it returns true.
 * PerformOperation asks AsistenciaDao whether a later attendance exists and only then calls
 * DELETE_JUSTIFICACION.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobEliminarJustificacionCmd : AbstractCmd
    {
        private JustificacionDto justificacionDto;
        /// <summary>
        /// Filled from the constructor argument, so it holds the CURP and date as they were at
        /// construction.
        /// </summary>
        private AsistenciaDto asistenciaDto = new AsistenciaDto();

        public CtrlPobEliminarJustificacionCmd(JustificacionDto dto)
        {
            this.justificacionDto = dto;
            this.asistenciaDto.sCURPNino = dto.sCURPNino;
            this.asistenciaDto.dFecha = dto.dFecha;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobEliminarJustificacionCmd";
        }

        protected override string GetArgumentString()
        {
            return justificacionDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            ///////Validación para saber si el mes está cerrado

            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();

            // Months below 10 get a leading zero so the key keeps six characters: month 9 gives
            // the year followed by "09", month 11 the year followed by "11". dFecha.Value throws
            // when the date is null.
            if (this.justificacionDto.dFecha.Value.Month < 10)
            {
                bitacoraEnviosDto.sMesInfo = this.justificacionDto.dFecha.Value.Year.ToString() + "0" + this.justificacionDto.dFecha.Value.Month.ToString();
            }
            else
            {
                bitacoraEnviosDto.sMesInfo = this.justificacionDto.dFecha.Value.Year.ToString() + this.justificacionDto.dFecha.Value.Month.ToString();
            }
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto))
            {
                this.AddValidationError("No se pueden eliminar Justificaciones de meses que ya han sido cerrados");
                bResult = false;
            }
            



            return bResult;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;
            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            JustificacionDao justificacionDao = new JustificacionDao(this.sqlConnection, this.sqlTransaction);
            bool existe = false;

            // Checked before deleting; a true result stops the operation with an error and nothing
            // is deleted.
            existe = asistenciaDao.GET_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION(this.asistenciaDto);

            if (existe)
            {
                this.AddValidationError("No se puede eliminar la justificación debido a que hay una asistencia posterior registrada.");
                bResult = false;
            }
            else
            {
                bResult = justificacionDao.DELETE_JUSTIFICACION(this.justificacionDto);
                // A false result from the DAO becomes a validation error; success needs no further
                // step.
                if (bResult)
                {
                }
                else
                {
                    this.AddValidationError("Ocurrió un error al intertar eliminar el registro.");
                    bResult = false;
                }
            }

            return bResult;
        }
    }
}
