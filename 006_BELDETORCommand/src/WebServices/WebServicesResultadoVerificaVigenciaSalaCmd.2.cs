/*
 * Runs SINDODao.SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA for the given VigenciaDto with the
 * encryption key open and keeps the list of insured people for GetResult. The dto is passed to the
 * DAO unchanged; its month is not rewritten. An empty list adds a validation error, so when
 * nothing matches, the list returned by Execute is not empty.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesResultadoVerificaVigenciaSalaCmd : AbstractCmd
    {
        private List<AseguradoExtendedDto> listAseguradoDto;
        private VigenciaDto vigenciaDto;

        public WebServicesResultadoVerificaVigenciaSalaCmd(VigenciaDto dto)
            : base()
        {
            this.vigenciaDto = dto;
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesResultadoVerificaVigenciaSalaCmd";
        }

        protected override String GetArgumentString()
        {
            return vigenciaDto.ToString();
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
            Boolean bSuccess = false;
            SINDODao si_dao = new SINDODao(sqlConnection, sqlTransaction);
            listAseguradoDto = si_dao.SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA(vigenciaDto);
            // A null list would throw here, and Execute would record it as an AbstractException.
            if (listAseguradoDto.Count > 0)
                bSuccess = true;
            else
            {
                AddValidationError("Inconcistencia al cargar los datos de la unidad.");
                bSuccess = false;
            }

            return bSuccess;
        }//Fin Peform

        public List<AseguradoExtendedDto> GetResult()
        {
            return listAseguradoDto;
        }

    }//Fin del commando



}
