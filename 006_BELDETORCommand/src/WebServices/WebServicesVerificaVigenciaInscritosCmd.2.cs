/*
 * Finds enrolled insured people for the given VigenciaDto, with the encryption key open and no
 * transaction. It first folds the dto's own year into iMes, then picks one of three SINDODao
 * queries according to iOpcion. The list is kept for GetResult, and an empty result returns false
 * without adding an error.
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
    public class WebServicesVerificaVigenciaInscritosCmd : AbstractCmd
    {
        private List<AseguradoExtendedDto> listAseguradoDto;
        private VigenciaDto vigenciaDto;

        public WebServicesVerificaVigenciaInscritosCmd(VigenciaDto dto)
            : base()
        {
            this.vigenciaDto = dto;
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesVerificaVigenciaInscritosCmd";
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
            // Builds a yyyyMM number: iAnio 2030 with iMes 5 gives "2030" + "05", so iMes becomes
            // 203005. The dto is changed in place, so running again with the same dto prefixes the
            // year twice. That gives 2030203005, which is above Int32.MaxValue, so Convert.ToInt32
            // throws an OverflowException.
            vigenciaDto.iMes = Convert.ToInt32(vigenciaDto.iAnio.ToString() + vigenciaDto.iMes.ToString().PadLeft(2, '0'));
            SINDODao si_dao = new SINDODao(sqlConnection, sqlTransaction);
            // Only options 7, 5 and 9 choose a query. Any other value leaves listAseguradoDto
            // null, the Count check then throws, and Execute records an AbstractException.
            switch (vigenciaDto.iOpcion)
            {
                case 7:
                    listAseguradoDto = si_dao.SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7(vigenciaDto);
                    break;
                case 5:
                    listAseguradoDto = si_dao.SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5(vigenciaDto);
                    break;
                case 9:
                    listAseguradoDto = si_dao.SAERCH_VERIFICA_VIGENCIA_INSCRITOS_9(vigenciaDto);
                    break;
            }

            // An empty result adds no error here, unlike WebServicesVerificaVigenciaCmd.
            if (listAseguradoDto.Count > 0)
                bSuccess = true;
            else
            {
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
