/*
 * Runs the weekly relation search SEARCH_RELACION_SEMANAL for the given NinoTallaPeso data and
 * exposes the rows through GetResultRelacionS. PerformOperation succeeds only when at least one
 * row came back.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Catalogo;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarAlteracionesPesoCmd : AbstractCmd
    {
        private NinoTallaPesoExtendedDto ninoTallaPesoDto;

        public ExpBuscarAlteracionesPesoCmd(NinoTallaPesoExtendedDto dto)
        {
            ninoTallaPesoDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarAlteracionesPesoCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoTallaPesoDto.ToString();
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
          bool resultado = false;
          NinoTallaPesoDao ntpDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
          listRelSem = ntpDao.SEARCH_RELACION_SEMANAL(ninoTallaPesoDto);
          if (listRelSem.Count > 0)
            resultado = true;
          return resultado;
        }
        /// <summary>
        /// This field is initialised to an empty list, so the getter returns an empty list before
        /// PerformOperation runs. After the run it holds the list returned by the DAO.
        /// </summary>
        List<NinoTallaPesoExtendedDto> listRelSem = new List<NinoTallaPesoExtendedDto>();

        public List<NinoTallaPesoExtendedDto> GetResultRelacionS()
        {
          return listRelSem;
        }
        
    }
}
