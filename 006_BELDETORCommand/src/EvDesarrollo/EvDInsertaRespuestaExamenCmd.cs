/*
 * Saves a child's answers to an evaluation and then updates that evaluation's schedule record,
 * using the connection and transaction that the base command supplies. PerformOperation first
 * reads the applied schedule record. If the input record is flagged as an advance evaluation, it
 * changes the evaluation type, gets a new consecutive number from the DAO, and writes that number
 * onto the input record and every answer. Each answer is then updated or inserted, depending on
 * the applied record's bAplicado value, and the loop stops at the first failure. GetResult returns
 * the input record object itself, carrying any changes made here.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.EvDesarrollo
{
    /// <summary>
    /// Comando para insertar las respuesta de una evaluacion del menor
    /// </summary>
    public class EvDInsertaRespuestaExamenCmd : AbstractCmd
    {
        private List<EvDRespuestaExamenDto> listdtoEvDRespuestaExamen;
        private EvDProgramacionNinoExamenExtendedDto dtoEvDProNinoExamen;
        /// <summary>
        /// The constructor's empty DTO is replaced by the DAO read in PerformOperation, and the
        /// bAplicado value of that result chooses between update and insert for every answer.
        /// </summary>
        private EvDProgramacionNinoExamenDto resultProgramacionNinoExamen = new EvDProgramacionNinoExamenDto();
        
        /// <summary>
        /// Comando para insertar las respuesta de una evaluacion del menor
        /// </summary>
        /// <param name="listDto"></param>
        public EvDInsertaRespuestaExamenCmd(List<EvDRespuestaExamenDto> listDto, EvDProgramacionNinoExamenExtendedDto evDProNinoExamenDto)
        {
            listdtoEvDRespuestaExamen = listDto;
            dtoEvDProNinoExamen = evDProNinoExamenDto;
            bIsEncrypted = true;
        }

  
        protected override String GetName()
        {
            return "EvDInsertaRespuestaExamenCmd";
        }

        protected override String GetArgumentString()
        {
            return listdtoEvDRespuestaExamen.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean bOp = false;
            EvDRespuestaExamenDao daoEvDRespuestaExamen = new EvDRespuestaExamenDao(sqlConnection, sqlTransaction);
            EvDProgramacionNinoExamenDao daoEvDProgramacionNinoExamen = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // This read must come before the advance branch, because that branch forces bAplicado
            // to 0 on the result, which sends every answer down the insert path.
            resultProgramacionNinoExamen = daoEvDProgramacionNinoExamen.GET_PROGRAMACION_NINO_EXAMEN_APLICADO(dtoEvDProNinoExamen);

            if (dtoEvDProNinoExamen.bEvaluacionAdelantada)
            {
            // This new extended DTO is built from the input record so that the previous evaluation
            // type can be kept in iCveTipoEvaluacionAnt before the type is set to 6 on both
            // objects.
            EvDProgramacionNinoExamenExtendedDto dtoEvallAdeExtendida = new EvDProgramacionNinoExamenExtendedDto(dtoEvDProNinoExamen);
                dtoEvallAdeExtendida.iCveTipoEvaluacionAnt = (int)dtoEvallAdeExtendida.iCveTipoEvaluacion;
                dtoEvallAdeExtendida.iCveTipoEvaluacion = 6;
                dtoEvDProNinoExamen.iCveTipoEvaluacion = 6;
                resultProgramacionNinoExamen.bAplicado = 0;
                
                // The returned record supplies the consecutive number that the input record and
                // every answer take next. As a result, the answer writes and the final schedule
                // update all point at the record produced by this call.
                EvDProgramacionNinoExamenDto dtoADEAplicada = daoEvDProgramacionNinoExamen.UPDATE_EVALAUCION_ADELANTADA_MENOR(dtoEvallAdeExtendida);
                dtoEvDProNinoExamen.iConsecutivo = dtoADEAplicada.iConsecutivo;

                foreach (EvDRespuestaExamenDto dtoEvDRespuesta in listdtoEvDRespuestaExamen)
                {
                    dtoEvDRespuesta.iConsecutivo = dtoADEAplicada.iConsecutivo;
                }
            }

            foreach (EvDRespuestaExamenDto dtoEvDRespuesta in listdtoEvDRespuestaExamen)
            {
                // When the applied record's bAplicado is 2, each answer goes to the editable
                // update. Any other value inserts the answer, including the 0 forced in the
                // advance branch.
                if (resultProgramacionNinoExamen.bAplicado == 2)
                {
                    bOp = daoEvDRespuestaExamen.UPDATE_RESPUESTA_EXAMEN_EDITABLE(dtoEvDRespuesta);
                }
                else
                {
                    bOp = daoEvDRespuestaExamen.INSERT_RESPUESTA_EXAMEN(dtoEvDRespuesta);
                }
                // The loop stops at the first failed write. bOp then stays false, the schedule
                // update below is skipped, and PerformOperation returns false.
                if (!bOp)
                {
                    break;
                }
            }

            // bOp is false if any answer failed. With an empty list it stays false and
            // the schedule is not updated.
            if (bOp)
            {
                bOp = daoEvDProgramacionNinoExamen.UPDATE_EVALAUCION_MENOR(dtoEvDProNinoExamen);
            }


            return bOp;
        }


        /// <summary>
        /// Obtener informacion del examen guardado
        /// </summary>
        /// <returns></returns>
        public EvDProgramacionNinoExamenExtendedDto GetResult()
        {
            // This is the same object passed to the constructor, so after an advance evaluation
            // the caller sees type 6 and the new consecutive number.
            return dtoEvDProNinoExamen;
        }

    }
}
