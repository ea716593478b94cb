/*
 * Fetches a list of NinoTallaPesoExtendedDto rows through
 * NinoTallaPesoDao.SEARCH_REL_MENSUAL_REVALORACION, using the filter dto from the constructor. The
 * list is kept for GetResult, and the command fails with a validation error when the list is
 * empty.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarReporteRevalPesoTallaCmd : AbstractCmd
    {
        NinoTallaPesoExtendedDto dto = new NinoTallaPesoExtendedDto();
        /// <summary>
        /// Starts as an empty list, so GetResult returns an empty list rather than null before
        /// PerformOperation runs.
        /// </summary>
        private List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto = new List<NinoTallaPesoExtendedDto>(); 

        public ExpBuscarReporteRevalPesoTallaCmd(NinoTallaPesoExtendedDto ninoDto)
        {
            dto = ninoDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarReporteRevalPesoTallaCmd";
        }

        protected override string GetArgumentString()
        {
            return dto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Metodo para buscar la información del reporte
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool bRespuesta = true;

            NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);

            listNinoTallaPesoDto = ninoTallaPesoDao.SEARCH_REL_MENSUAL_REVALORACION(dto);

            // An empty search result stops the command with false and a message the caller can
            // show. The empty list is still kept and returned by GetResult.
            if (listNinoTallaPesoDto.Count == 0)
            {
                AddValidationError("No hay datos para generar el reporte.");
                bRespuesta = false;
            }

            return bRespuesta;
        }

        public List<NinoTallaPesoExtendedDto> GetResult()
        {
            return listNinoTallaPesoDto;
        }

    }
}
