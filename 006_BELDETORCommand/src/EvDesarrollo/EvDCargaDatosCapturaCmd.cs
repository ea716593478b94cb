/*
 * Loads capture data for an evaluation in two steps. SEARCH_DATOS_CAPTURA_EVALUACION runs first.
 * Only if it returns no rows does PerformOperation try SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA,
 * and that list then replaces the first. GetResult returns whichever list was kept last.
 * GetEvaluacionAdelantada reports whether the second list was used and its first row's
 * iCveTipoEvaluacion differs from 6. Both getters are meaningful only after the command has run.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaDatosCapturaCmd : AbstractCmd
    {

        private CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion;

        /// <summary>
        /// Holds the first query's list, or the second query's list when the first one came back
        /// empty.
        /// </summary>
        private List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacionDto;

        /// <summary>
        /// Starts false and is only ever set to true inside PerformOperation. It is never reset, so
        /// running the same instance twice can keep an earlier true.
        /// </summary>
        private Boolean bEvaluacionAdelantada = false;

        public EvDCargaDatosCapturaCmd(CargaCapturaEvaluacionDto dto)
        {
            dtoCargaCapturaEvaluacion = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            CapturaEvaluacionMenorDao cargaDao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            listCargaCapturaEvaluacionDto = cargaDao.SEARCH_DATOS_CAPTURA_EVALUACION(dtoCargaCapturaEvaluacion);


            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
                bResult = true;
            }
            else
            {
                if (listCargaCapturaEvaluacionDto.Count <= 0)
                {
                    // The fallback replaces the empty first list. If the fallback is empty too,
                    // the command returns false and GetResult yields this second empty list.
                    listCargaCapturaEvaluacionDto = cargaDao.SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA(dtoCargaCapturaEvaluacion);
                    if (listCargaCapturaEvaluacionDto.Count > 0)
                    {
                        // Only the first row is checked. For example, if the first row's type is
                        // 4, the flag becomes true. If it is 6, the flag stays false but the
                        // command still succeeds.
                        if(listCargaCapturaEvaluacionDto[0].iCveTipoEvaluacion != 6)
                            bEvaluacionAdelantada = true;

                        bResult = true;
                    }
                }
            }

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDCargaDatosCapturaCmd");
        }

        protected override string GetArgumentString()
        {
            return (dtoCargaCapturaEvaluacion.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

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
