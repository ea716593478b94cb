/*
 * Saves a list of exam answers and then updates the matching EvDProgramacionNinoExamen record, all
 * in one transactional command. PerformOperation first reads the applied record with
 * GET_PROGRAMACION_NINO_EXAMEN_APLICADO. When the input has bEvaluacionAdelantada set, it first
 * runs UPDATE_EVALAUCION_ADELANTADA_MENOR and copies the returned iConsecutivo into the input and
 * into each answer. Each answer is then updated or inserted according to the bAplicado value that
 * was read. UPDATE_EVALAUCION_MENOR runs only if every answer succeeded. GetResult hands back the
 * input DTO, which the advance path changes.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Alarmas;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDInsertaRespuestaExamenCmd : AbstractCmd
    {
        private List<EvDRespuestaExamenDto> listdtoEvDRespuestaExamen;
        private EvDProgramacionNinoExamenExtendedDto dtoEvDProNinoExamen;
        /// <summary>
        /// Record read at the start of PerformOperation. Its bAplicado decides whether answers are
        /// updated or inserted. The initial empty instance is replaced before it is used.
        /// </summary>
        EvDProgramacionNinoExamenDto resultProgramacionNinoExamen = new EvDProgramacionNinoExamenDto();
        public EvDInsertaRespuestaExamenCmd(List<EvDRespuestaExamenDto> listDto, EvDProgramacionNinoExamenExtendedDto evDProNinoExamenDto)
        {
            this.listdtoEvDRespuestaExamen = listDto;
            this.dtoEvDProNinoExamen = evDProNinoExamenDto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDInsertaRespuestaExamenCmd";
        }

        protected override string GetArgumentString()
        {
            return listdtoEvDRespuestaExamen.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bPerformOp = false;
            EvDRespuestaExamenDao oDao = new EvDRespuestaExamenDao(sqlConnection, sqlTransaction);
            EvDProgramacionNinoExamenDao oProNinoExamenDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // Passes the extended input as an EvDProgramacionNinoExamenDto. Whatever comes back
            // replaces the field's initial instance.
            resultProgramacionNinoExamen = oProNinoExamenDao.GET_PROGRAMACION_NINO_EXAMEN_APLICADO((EvDProgramacionNinoExamenDto)this.dtoEvDProNinoExamen);
            /** Valida si requiere actualizar programacion_nino_examen para guardar evaluacion adelantada **/
            if (dtoEvDProNinoExamen.bEvaluacionAdelantada)
            {
                // A new DTO is built from the input, so that iCveTipoEvaluacionAnt can keep the
                // previous iCveTipoEvaluacion before the type is set to 6.
                EvDProgramacionNinoExamenExtendedDto evDProgramacionNinoExamenDto = new EvDProgramacionNinoExamenExtendedDto(dtoEvDProNinoExamen);
                evDProgramacionNinoExamenDto.iCveTipoEvaluacionAnt = (int)evDProgramacionNinoExamenDto.iCveTipoEvaluacion;
                evDProgramacionNinoExamenDto.iCveTipoEvaluacion = (short)6;
                // The input gets type 6 as well, so the closing UPDATE_EVALAUCION_MENOR call sends
                // the same type as the advance update.
                dtoEvDProNinoExamen.iCveTipoEvaluacion = (short)6;
                // Setting bAplicado to 0 sends the answer loop into the insert branch, because
                // only 2 selects the update. For example, a record read with bAplicado 2 still has
                // its answers inserted on this path.
                resultProgramacionNinoExamen.bAplicado = (short?)0;
                EvDProgramacionNinoExamenDto outDto = oProNinoExamenDao.UPDATE_EVALAUCION_ADELANTADA_MENOR(evDProgramacionNinoExamenDto);
                // The returned iConsecutivo is written to the input and to every answer, so the
                // inserts and the final update all carry the value produced by the advance update.
                dtoEvDProNinoExamen.iConsecutivo = outDto.iConsecutivo;
                foreach (EvDRespuestaExamenDto evDRespuestaExamenDto in listdtoEvDRespuestaExamen)
                {
                    evDRespuestaExamenDto.iConsecutivo = outDto.iConsecutivo;
                }
            }

            // bAplicado 2 marks an editable assessment whose answers are updated in place; any
            // other value inserts. The first failed answer stops the loop and leaves bPerformOp false, and an empty
            // list leaves it false.
            foreach (EvDRespuestaExamenDto evDRespuestaExamenDto in listdtoEvDRespuestaExamen)
            {
                if (resultProgramacionNinoExamen.bAplicado == 2)
                {
                    bPerformOp = oDao.UPDATE_RESPUESTA_EXAMEN_EDITABLE(evDRespuestaExamenDto);
                }
                else
                {
                    bPerformOp = oDao.INSERT_RESPUESTA_EXAMEN(evDRespuestaExamenDto);
                }
                if (!bPerformOp)
                {
                    break;
                }
            }

            // The programming record is updated only when the loop ended with success. Otherwise
            // this call is skipped and false is returned as it stands.
            if (bPerformOp)
            {
                bPerformOp = oProNinoExamenDao.UPDATE_EVALAUCION_MENOR((EvDProgramacionNinoExamenDto)this.dtoEvDProNinoExamen);
            }

            return bPerformOp;
        }

        /// <summary>
        /// Returns the input DTO, not the record read from the database. On the advance path it
        /// carries type 6 and the new iConsecutivo.
        /// </summary>
        public EvDProgramacionNinoExamenExtendedDto GetResult()
        {
            return dtoEvDProNinoExamen;
        }

    }
}
