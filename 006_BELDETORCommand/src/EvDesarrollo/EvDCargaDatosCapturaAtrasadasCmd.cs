/*
 * Fetches the capture data for overdue evaluations by calling
 * CapturaEvaluacionMenorDao.SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS with a
 * CargaCapturaEvaluacionDto. It stores the rows for GetResult. PerformOperation returns true only
 * when the list has at least one element. The command is encrypted and non-transactional, and
 * every input passes validation.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaDatosCapturaAtrasadasCmd : AbstractCmd
    {

        private CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion;

        /// <summary>
        /// Holds the DAO's list after PerformOperation and null before.
        /// </summary>
        private List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacionDto;

        public EvDCargaDatosCapturaAtrasadasCmd(CargaCapturaEvaluacionDto dto)
        {
            dtoCargaCapturaEvaluacion = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            CapturaEvaluacionMenorDao cargaDao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            listCargaCapturaEvaluacionDto = cargaDao.SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS(dtoCargaCapturaEvaluacion);


            // Relies on the DAO returning a list rather than null. For example, five rows give
            // true, while an empty list gives false but is still kept in the field.
            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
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
            return ("EvDCargaDatosCapturaAtrasadasCmd");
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
            // Returns the stored list reference, so it can be empty when the command reported
            // false.
            return listCargaCapturaEvaluacionDto;       
        }
    }
}
