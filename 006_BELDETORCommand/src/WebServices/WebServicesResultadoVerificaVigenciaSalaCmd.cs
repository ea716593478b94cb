/*
 * Queries a list of AseguradoExtendedDto for a VigenciaDto through
 * SINDODao.SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA, with the encryption key open and no
 * transaction. It keeps the list for GetResult and reports an empty list as a validation error.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesResultadoVerificaVigenciaSalaCmd : AbstractCmd
    {
        private List<AseguradoExtendedDto> listAseguradoDto;
        private VigenciaDto vigenciaDto;

        public WebServicesResultadoVerificaVigenciaSalaCmd(VigenciaDto dto)
        {
            vigenciaDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesResultadoVerificaVigenciaSalaCmd";
        }

        protected override string GetArgumentString()
        {
            // Throws if the command was built with a null DTO.
            return vigenciaDto.ToString();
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
            bool operationResult = false;

            SINDODao oDao = new SINDODao(sqlConnection, sqlTransaction);
            listAseguradoDto = oDao.SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA(vigenciaDto);
            // An empty list adds a validation error, so the list Execute returns shows that
            // nothing matched. A null list would throw and be reported as a general error instead.
            if (listAseguradoDto.Count > 0)
                operationResult = true;
            else
            {
                AddValidationError("Inconcistencia al cargar los datos de la unidad.");
                operationResult = false;
            }           
            
            return operationResult;
        }

        public List<AseguradoExtendedDto> GetResult()
        {
            return listAseguradoDto;
        }
    }
}
