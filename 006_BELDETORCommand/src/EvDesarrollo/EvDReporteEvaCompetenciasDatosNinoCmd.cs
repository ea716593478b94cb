/*
 * Fetches the child and room data for the competencies report, using a room record as the key.
 * PerformOperation makes one call to the room DAO and reports success only when that call returns
 * a non-null record, which GetResult then exposes.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaCompetenciasDatosNinoCmd : AbstractCmd
    {
        /// <summary>
        /// Holds the plain SalaNinoDto given to the constructor, which serves as the search key for
        /// the DAO call.
        /// </summary>
        private SalaNinoDto dtoSalaNinoExtended;

        private SalaNinoExtendedDto resultSalaNinoExtendedDto;

        public EvDReporteEvaCompetenciasDatosNinoCmd(SalaNinoDto dto)
        {
            dtoSalaNinoExtended = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteEvaCompetenciasDatosNinoCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoSalaNinoExtended.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;
            SalaNinoDao reporteDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            resultSalaNinoExtendedDto = reporteDao.GET_DATOS_REPORTE_X_COMPETENCIAS(dtoSalaNinoExtended);
            // A null return means nothing was found, and in that case the command returns false
            // and GetResult returns null.
            if (resultSalaNinoExtendedDto != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        public SalaNinoExtendedDto GetResult()
        {
            return resultSalaNinoExtendedDto;
        }

    }
}
