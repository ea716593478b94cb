/*
 * Deletes an evaluation and reschedules it, as a transactional command. IsValidInput first builds
 * a year-month key from dProgramadoAl and refuses the request if BitacoraEnviosDao reports that
 * month's status. PerformOperation then updates the exam answers, and only if that succeeds does
 * it update the observation and create a new programming record from the same DTO. Before the
 * create, an OPORTUNO type is switched to 3. Every DAO shares the base class's sqlConnection and
 * sqlTransaction.
 */
using System;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDEliminarEvaluacionCmd : AbstractCmd
    {

        /// <summary>
        /// This reference is changed in PerformOperation, where iCveTipoEvaluacion may be
        /// overwritten, so later reads of the DTO see the new type.
        /// </summary>
        private EvDProgramacionNinoExamenDto evDProgramacionNinoExamenDto;

        public EvDEliminarEvaluacionCmd(EvDProgramacionNinoExamenDto dto)
        {
            evDProgramacionNinoExamenDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            EvDProgramacionNinoExamenDao dao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);

            EvDRespuestaExamenDao dao2 = new EvDRespuestaExamenDao(sqlConnection, sqlTransaction);
            // This update gates everything else. If it returns false, nothing more runs and the
            // command reports false.
            if (dao2.UPDATE_RESPUESTA_EXAMEN_ELIMINAR(evDProgramacionNinoExamenDto))
            {
                // This call's return value does not affect bResult.
                dao.UPDATE_ELIMINA_EVALUACION_OBSERVACION(evDProgramacionNinoExamenDto);

                // Compares against the OPORTUNO constant converted to Int16. Only that type is
                // replaced. Any other type is copied into the new record unchanged.
                if (evDProgramacionNinoExamenDto.iCveTipoEvaluacion == System.Convert.ToInt16(BELDETOR.Framework.Util.Constants.ETipoEvaluacion.OPORTUNO))
                {
                    evDProgramacionNinoExamenDto.iCveTipoEvaluacion = 3;
                }


                // Its return value is not checked. Once the first update has succeeded, the
                // command reports true.
                dao.CREATE_PROGRAMACION_NINO_EXAMEN(evDProgramacionNinoExamenDto);

                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDEliminarEvaluacionCmd");
        }

        protected override string GetArgumentString()
        {
            return (evDProgramacionNinoExamenDto.ToString());
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);

            Dto.BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();


            // Builds a six-character key from the year and a two-digit month. Month 3 gives the
            // year followed by 03, and month 11 gives the year followed by 11. dProgramadoAl must
            // have a value, because .Value on an empty Nullable throws InvalidOperationException.
            if (Convert.ToInt32(evDProgramacionNinoExamenDto.dProgramadoAl.Value.Month) < 10)
            {
                bitacoraEnviosDto.sMesInfo = evDProgramacionNinoExamenDto.dProgramadoAl.Value.Year.ToString() + "0" + evDProgramacionNinoExamenDto.dProgramadoAl.Value.Month.ToString();
            }
            else
            {
                bitacoraEnviosDto.sMesInfo = evDProgramacionNinoExamenDto.dProgramadoAl.Value.Year.ToString() + evDProgramacionNinoExamenDto.dProgramadoAl.Value.Month.ToString();
            }

            // A true status blocks the deletion. The validation message is recorded and the method
            // returns false.
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto))
            {
                this.AddValidationError("No se pueden eliminar Evaluaciones de meses que ya han sido cerrados");
                bResult = false;
            }
            
            return bResult;
        }
    }
}
