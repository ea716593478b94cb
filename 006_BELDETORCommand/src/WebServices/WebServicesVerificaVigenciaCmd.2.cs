/*
 * Finds insured people for a room check. It first overwrites the caller's VigenciaDto.iMes with
 * the current period, encoded as year and month, then passes the dto to
 * SINDODao.SEARCH_VERIFICA_VIGENCIA_SALA. The list is kept for GetResult, and an empty list adds a
 * validation error. The command runs with the encryption key open and without a transaction.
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
    public class WebServicesVerificaVigenciaCmd : AbstractCmd
    {
        private List<AseguradoExtendedDto> listAseguradoDto;
        private VigenciaDto vigenciaDto;

        public WebServicesVerificaVigenciaCmd(VigenciaDto dto)
            : base()
        {
            this.vigenciaDto = dto;
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesVerificaVigenciaCmd";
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
            RRE_VigengiaDerechosCierresDao periodo_dao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            PeriodoVigenteDto result = periodo_dao.GET_PERIODO_VIGENTE();
            if (result != null)
            {
                // Builds a yyyyMM number: iAnio 2030 with iMes 3 gives "2030" + "03", so iMes
                // becomes 203003. When there is no current period, iMes keeps its input value.
                vigenciaDto.iMes = Convert.ToInt32(result.iAnio.ToString() + result.iMes.ToString("00"));
            }

            // The dto is changed in place, so the caller's object holds the rewritten month after
            // Execute.
            SINDODao si_dao = new SINDODao(sqlConnection, sqlTransaction);
            listAseguradoDto = si_dao.SEARCH_VERIFICA_VIGENCIA_SALA(vigenciaDto);
            if (listAseguradoDto.Count > 0)
                bSuccess = true;
            else
            {
                AddValidationError("Inconcistencia al cargar los datos de la unidad");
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
