/*
 * Deletes a scheduled evaluation within a transaction, guarded by a month check. IsValidInput
 * turns the dto's dProgramadoAl into a yyyyMM key and rejects the command when
 * BitacoraEnviosDao.GET_ESTATUS_MES_ENVIO returns true for that month. PerformOperation first
 * updates the exam answers. Only if that succeeds does it update the observation record and create
 * a new scheduling row from the same dto.
 */
using System;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDEliminarEvaluacionCmd : AbstractCmd
    {
        BELDETOR.Dto.EvDProgramacionNinoExamenDto evDProgramacionNinoExamenDto;

        public EvDEliminarEvaluacionCmd(BELDETOR.Dto.EvDProgramacionNinoExamenDto dto)
        {
            this.evDProgramacionNinoExamenDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDEliminarEvaluacionCmd";
        }
        protected override string GetArgumentString()
        {
            return evDProgramacionNinoExamenDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }
        protected override bool IsValidInput()
        {
            bool bResult = true;
            BELDETOR.Dao.BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BELDETOR.Dto.BitacoraEnviosDto dtobitacoraEnviosDto = new BitacoraEnviosDto();
            // dProgramadoAl must have a value, or .Value throws. Months below 10 get a leading
            // zero: March 2024 gives "2024" + "0" + "3" = "202403", and November 2024 gives
            // "202411".
            if (evDProgramacionNinoExamenDto.dProgramadoAl.Value.Month < 10)
            {
                dtobitacoraEnviosDto.sMesInfo = evDProgramacionNinoExamenDto.dProgramadoAl.Value.Year.ToString() + "0" + evDProgramacionNinoExamenDto.dProgramadoAl.Value.Month.ToString();
            }
            else
            {
                dtobitacoraEnviosDto.sMesInfo = evDProgramacionNinoExamenDto.dProgramadoAl.Value.Year.ToString() + evDProgramacionNinoExamenDto.dProgramadoAl.Value.Month.ToString();
            }

            // A true result adds the validation error and makes the method return false. A false
            // result leaves bResult true.
            if(bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(dtobitacoraEnviosDto))
            {
                AddValidationError("No se pueden eliminar Evaluaciones de meses que ya han sido cerrados");
                bResult = false;
            }

                             return bResult; 
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;
            
            BELDETOR.Dao.EvDProgramacionNinoExamenDao evDProgramacionNinoExamenDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);
            BELDETOR.Dao.EvDRespuestaExamenDao evdRespuestaExamenDao = new EvDRespuestaExamenDao(this.sqlConnection, this.sqlTransaction);

            
            // The later steps run only when this update returns true. bResult depends on this call
            // alone, because the return values of the next two calls are not read.
            if (evdRespuestaExamenDao.UPDATE_RESPUESTA_EXAMEN_ELIMINAR(evDProgramacionNinoExamenDto))
            {
                evDProgramacionNinoExamenDao.UPDATE_ELIMINA_EVALUACION_OBSERVACION(evDProgramacionNinoExamenDto);
                // Convert.ToInt16 gives the enum member's numeric value for the comparison. When
                // it matches, the stored dto's type is set to 3, so
                // CREATE_PROGRAMACION_NINO_EXAMEN receives type 3.
                if (evDProgramacionNinoExamenDto.iCveTipoEvaluacion == Convert.ToInt16(Constants.ETipoEvaluacion.EVALUACION_INMEDIATA))
                {
                    evDProgramacionNinoExamenDto.iCveTipoEvaluacion = 3;
                }
                evDProgramacionNinoExamenDao.CREATE_PROGRAMACION_NINO_EXAMEN(evDProgramacionNinoExamenDto);
                bResult = true;
            }



            return bResult;
        }
    }
}
