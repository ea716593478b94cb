/*
 * Searches a list of AseguradoExtendedDto for a VigenciaDto with the encryption key open and no
 * transaction, after folding the DTO's year and month into one number. The DTO's option value
 * chooses which of two SINDODao queries runs.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesVerificaVigenciaInscritosCmd : AbstractCmd
    {
        private List<AseguradoExtendedDto> listAseguradoDto;
        private VigenciaDto vigenciaDto;

        public WebServicesVerificaVigenciaInscritosCmd(VigenciaDto dto)
        {
            vigenciaDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesVerificaVigenciaInscritosCmd";
        }

        protected override string GetArgumentString()
        {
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
            // PadLeft gives a two-digit month: iAnio 1234 and iMes 7 become "1234" + "07" =
            // 123407.
            vigenciaDto.iMes = Convert.ToInt32(vigenciaDto.iAnio.ToString() + vigenciaDto.iMes.ToString().PadLeft(2, '0'));

            SINDODao oDao = new SINDODao(sqlConnection, sqlTransaction);
            // Only options 7 and 5 assign the list. Any other value leaves it null on a first run,
            // so the Count check throws and Execute records a general error.
            switch (vigenciaDto.iOpcion)
            {
                case 7:
                    listAseguradoDto = oDao.SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7(vigenciaDto);
                    break;
                case 5:
                    listAseguradoDto = oDao.SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5(vigenciaDto);
                    break;
            }

            // An empty list yields false but no error, and Execute ignores the flag for this
            // non-transactional command.
            if (listAseguradoDto.Count > 0)
                 operationResult = true;
            else
            {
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
