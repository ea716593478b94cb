/*
 * Loads overlapping-evaluation rows by calling
 * CargaEvaluacionesEmpalmadasDao.SEARCH_DATOS_EVALUACIONES_EMPALMADAS with a
 * CargaEvaluacionesEmpalmadasDto. It keeps the returned list of the same type for GetResult.
 * PerformOperation reports true only when at least one row came back. The command is encrypted,
 * non-transactional, and validates nothing.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCargaEvaluacionesEmpalmadasCmd : AbstractCmd
    {

        /// <summary>
        /// The input filter. Its ToString feeds GetArgumentString.
        /// </summary>
        private CargaEvaluacionesEmpalmadasDto dtoCargaCapturaEvaluacion;

        private List<CargaEvaluacionesEmpalmadasDto> listCargaCapturaEvaluacionDto;

        public EvDCargaEvaluacionesEmpalmadasCmd(CargaEvaluacionesEmpalmadasDto dto)
        {
            dtoCargaCapturaEvaluacion = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            CargaEvaluacionesEmpalmadasDao cargaDao = new CargaEvaluacionesEmpalmadasDao(sqlConnection, sqlTransaction);
            listCargaCapturaEvaluacionDto = cargaDao.SEARCH_DATOS_EVALUACIONES_EMPALMADAS(dtoCargaCapturaEvaluacion);


            // bResult stays false for an empty list. The DAO is expected to return a list, not
            // null. For example, a single row gives true.
            if (listCargaCapturaEvaluacionDto.Count > 0)
            {
                bResult = true;               
            }
           

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDCargaEvaluacionesEmpalmadasCmd");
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

        public List<CargaEvaluacionesEmpalmadasDto> GetResult()     
        {
            return listCargaCapturaEvaluacionDto;       
        }
    }
}
