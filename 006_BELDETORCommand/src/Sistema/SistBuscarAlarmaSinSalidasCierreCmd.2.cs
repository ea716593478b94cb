/*
 * Searches attendance records with AsistenciaDao.SEARCH_ALARMA_SIN_SALIDAS_CIERRE, using the
 * filter DTO from the constructor, and keeps the list for GetResultNinosSinSalida. The command
 * returns true only when the list has at least one element, so false means no matching records
 * rather than a failure.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarAlarmaSinSalidasCierreCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private AsistenciaExtendedDto asistenciaExtendedDto;
        /// <summary>
        /// Result list; null until PerformOperation has run.
        /// </summary>
        private List<AsistenciaExtendedDto> listAsistenciaExtendedDto;
        #endregion

        public SistBuscarAlarmaSinSalidasCierreCmd(AsistenciaExtendedDto dto) {
            asistenciaExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistBuscarAlarmaSinSalidasCierreCmd";
        }

        protected override string GetArgumentString()
        {
            return asistenciaExtendedDto.ToString();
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
            bool Result = false;

            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            listAsistenciaExtendedDto = asistenciaDao.SEARCH_ALARMA_SIN_SALIDAS_CIERRE(asistenciaExtendedDto);

            // Count is read directly, so the DAO must return a list and not null. An empty list
            // yields false.
            if (listAsistenciaExtendedDto.Count > 0)
            {
                Result = true;
            }
            else
            {
                Result = false;
            }

            return Result;
        }

        /// <summary>
        /// Returns the list from the last run; it is empty when PerformOperation returned false.
        /// </summary>
        public List<AsistenciaExtendedDto> GetResultNinosSinSalida()
        {
            return listAsistenciaExtendedDto;
        }


    }
}
