/*
 * Runs AsistenciaDao.SEARCH_ALARMA_SIN_SALIDAS_CIERRE outside a transaction, using the criteria
 * DTO given at construction, and stores the returned list for GetResultNinosSinSalida. Success is
 * reported only when that list has at least one entry.
 */
using System.Collections.Generic;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarAlarmaSinSalidasCierreCmd : AbstractCmd
    {
        private AsistenciaExtendedDto asistenciaExtendedDto;
        /// <summary>
        /// Stays null until PerformOperation runs; after that it holds the DAO's list, which may be
        /// empty.
        /// </summary>
        private List<AsistenciaExtendedDto> listAsistenciaExtendedDto;

        public SistBuscarAlarmaSinSalidasCierreCmd(AsistenciaExtendedDto dto)
        {
            asistenciaExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistBuscarAlarmaSinSalidasCierreCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return asistenciaExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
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

            AsistenciaDao dao;

            dao = new AsistenciaDao(sqlConnection, sqlTransaction);
            listAsistenciaExtendedDto = dao.SEARCH_ALARMA_SIN_SALIDAS_CIERRE(asistenciaExtendedDto);
            // An empty result maps to false even though the query finished. The list is stored in
            // either case, so a false return does not mean the getter will give null.
            if (listAsistenciaExtendedDto.Count > 0)
            {
                bres = true;
            }
            else
            {
                bres = false;
            }

            return bres;
        }

        public List<AsistenciaExtendedDto> GetResultNinosSinSalida()
        {
            return listAsistenciaExtendedDto;
        }
    }
}
