/*
 * Runs four month-close steps in a fixed order inside a transaction: BajasPorFaltas, CambiosSala,
 * ProgramaEvaluaciones and AplicaEvaluacionesMes. Each step is a DAO call whose exception is
 * caught and turned into false. The first step that fails stops the sequence: a validation error
 * naming that step is added, a close-log row with a false status is written through
 * BitacoraCierre, and PerformOperation returns true. Steps after a failed one never run.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dao;
using BELDETOR.Dto.Sistema;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Sistema
{
    public class SistEjecutarProcesoCierreMesCmd : AbstractCmd
    {
        private BajaExtendedDto bajaExtendedDto;
        private List<BajaExtendedDto> listBajaXFaltasDto;

        public SistEjecutarProcesoCierreMesCmd(BajaExtendedDto dto)
        {
            bajaExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistEjecutarProcesoCierreMesCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return bajaExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        //Validamos los datos de entrada
        protected override bool IsValidInput()
        {
            return true;
        }

        //Ejecutamos la operación en la base de datos
        protected override bool PerformOperation()
        {
            bool bres = false;

            // Each check runs only if every earlier step succeeded, so a failure in BajasPorFaltas
            // leaves the other three steps unexecuted.
            if (!BajasPorFaltas())
            {
               AddValidationError("Error al realizar el proceso de Bajas por Faltas, el proceso de cierre de mes no pudo finalizar correctamente.");
               BitacoraCierre();
               // The method returns true after the error has been recorded, so the failure is
               // carried by the validation error and the log row, not by the return value.
               return true;
            }
            if (!CambiosSala())
            {
               AddValidationError("Error al realizar el proceso de Cambios de Sala, el proceso de cierre de mes no pudo finalizar correctamente.");
               BitacoraCierre();
               return true;
            }
            if (!ProgramaEvaluaciones())
            {
               AddValidationError("Error al realizar la Programacion de Evaluaciones, el proceso de cierre de mes no pudo finalizar correctamente.");
               BitacoraCierre();
               return true;
            }
            // This step adds a validation error on failure, and the log row records it.
            if (!AplicaEvaluacionesMes())
            {
               AddValidationError("Error al aplicar las Evaluaciones del Mes, el proceso de cierre de mes no pudo finalizar correctamente.");
               BitacoraCierre();
               return true;
            }

            bres = true;
            return bres;
        }

        private bool BajasPorFaltas()
        {
            bool exito = false;

            BajasDao bajas = new BajasDao(sqlConnection, sqlTransaction);
            // The catch takes every exception and turns it into false, discarding the exception
            // itself. Only the fixed message in PerformOperation describes the failure.
            try
            {
                listBajaXFaltasDto = bajas.SEARCH_BAJAS_X_FALTAS_CIERRE(bajaExtendedDto);
                exito = true;
            }
            catch
            {
                exito = false;
            }
            return exito;
        }
        private bool CambiosSala()
        {
            bool exito = false;

            EvDTipoEvaluacionDao tipoEvaluacion = new EvDTipoEvaluacionDao(sqlConnection, sqlTransaction);
            EvDTipoEvaluacionExtendedDto evaluaSalasDto = new EvDTipoEvaluacionExtendedDto();
            // Only the month and year are copied from the command's input into the new evaluation
            // DTO used for the room-change call.
            evaluaSalasDto.iMes = bajaExtendedDto.iMes;
            evaluaSalasDto.iAnio = bajaExtendedDto.iAnio;

            try
            {
                tipoEvaluacion.CREATE_EJECUTA_CAMBIOS_SALA(evaluaSalasDto);
                exito = true;
            }
            catch
            {
                exito = false;
            }
            return exito;
        }
        private bool ProgramaEvaluaciones()
        {
            bool exito = false;

            EvDProgramacionNinoExamenDao programacion = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            EvDProgramacionNinoExamenDto programacionDto = new EvDProgramacionNinoExamenDto();

            try
            {
                // This call takes no arguments, so no month or year from the command's input
                // reaches it.
                programacion.CREATE_EJECUTA_PROGRAMACION();
                exito = true;
            }
            catch
            {
                exito = false;
            }
            return exito;
        }
        private bool BitacoraCierre()
        {
            bool exito = false;

            // This DAO call has no try/catch, so an exception here leaves PerformOperation. Its
            // boolean result is not used by any caller in this class.
            BitacoraCierreDao bitacoraDao = new BitacoraCierreDao(sqlConnection, sqlTransaction);
            BitacoraCierreDto bitacoraDto = new BitacoraCierreDto();
            // The month text comes from the input DTO's sMesInfo. bEstatus is always false here
            // because this method is called only on the failure paths of PerformOperation.
            bitacoraDto.sMesCierre = bajaExtendedDto.sMesInfo;
            bitacoraDto.bEstatus = false;
            exito = bitacoraDao.INSERT_BITACORA_CIERRE_MES(bitacoraDto);
            return exito;
        }
        private bool AplicaEvaluacionesMes()
        {
            bool exito = false;

            EvDProgramacionNinoExamenDao programacion = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            EvDTipoEvaluacionExtendedDto programacionDto = new EvDTipoEvaluacionExtendedDto();
             programacionDto.iMes = bajaExtendedDto.iMes;
             programacionDto.iAnio = bajaExtendedDto.iAnio;
             // Builds yyyyMM: year Y with month 3 first gives Y followed by "3", then the length
             // check rewrites it as Y followed by "03". Month 11 stays Y followed by "11".
             programacionDto.sFecha = programacionDto.iAnio.ToString() + programacionDto.iMes.ToString();
             if (programacionDto.iMes.ToString().Length == 1)
            {
                programacionDto.sFecha = programacionDto.iAnio.ToString() + "0" + programacionDto.iMes.ToString();
            }

            try
            {
                programacion.UPDATE_EVALUACION_APLICADO_CIERRE_MES(programacionDto);
                exito = true;
            }
            catch
            {
                exito = false;
            }
            return exito;
        }
    }
}
