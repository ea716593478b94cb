/*
 * Loads evaluation capture data in two steps. PerformOperation first calls
 * CapturaEvaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION. Only when that returns no rows does
 * it fall back to SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA with the same DAO and dto. GetResult
 * returns whichever list was read last, and GetEvaluacionAdelantada returns a flag set during the
 * fallback. Both getters reflect state set by PerformOperation, so they are meaningful only after
 * it runs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaDatosCapturaCmd : AbstractCmd
    {
        CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion = null;
        List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacionDto;
        /// <summary>
        /// True only when the fallback query returned rows and the first row's iCveTipoEvaluacion
        /// is not 6. It stays false in every other case, including when the first query found rows.
        /// </summary>
        private bool bEvaluacionAdelantada = false;

        public EvDCargaDatosCapturaCmd(BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto dto)
        {
            this.dtoCargaCapturaEvaluacion = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDCargaDatosCapturaCmd";
        }
        protected override string GetArgumentString()
        {
            return dtoCargaCapturaEvaluacion.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;
            BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao evaluacionMenorDao = new BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao(this.sqlConnection, this.sqlTransaction);
            listCargaCapturaEvaluacionDto = evaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION(dtoCargaCapturaEvaluacion);
            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
                bResult = true;
            }
            else
            {

                if (listCargaCapturaEvaluacionDto.Count <= 0)
                {
                    // The first list was empty, so it is replaced by the fallback's result. If the
                    // fallback is empty too, bResult stays false and GetResult returns that empty
                    // list.
                    listCargaCapturaEvaluacionDto = evaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA(dtoCargaCapturaEvaluacion);
                    if (listCargaCapturaEvaluacionDto.Count > 0)
                    {
                        // Only the first row is inspected. Example: fallback rows with types 2
                        // then 6 set the flag, while rows with types 6 then 2 leave it false;
                        // bResult is true in both cases.
                        if (listCargaCapturaEvaluacionDto[0].iCveTipoEvaluacion != 6)
                            bEvaluacionAdelantada = true;
                        bResult = true;
                    }
                }
            }
            return bResult;
        }
        public List<CargaCapturaEvaluacionDto> GetResult()
        {
            return listCargaCapturaEvaluacionDto;
        }

        public bool GetEvaluacionAdelantada()
        {
            return bEvaluacionAdelantada;
        }
    }
}
