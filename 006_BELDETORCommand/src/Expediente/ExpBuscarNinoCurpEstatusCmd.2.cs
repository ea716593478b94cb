/*
 * Lists Ninos matched by CURP and status through SEARCH_NINO_CURP_BY_ESTATUS, given an extended
 * Nino DTO as criteria. PerformOperation always returns true, and the rows come back through
 * GetResultNino.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.WebServices;
using NinoExtendedDto = BELDETOR.Dto.Expediente.NinoExtendedDto;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarNinoCurpEstatusCmd : AbstractCmd
    {
        private NinoExtendedDto ninoExtendedDto;

        public ExpBuscarNinoCurpEstatusCmd(NinoExtendedDto dto)
        {
          ninoExtendedDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarNinoCurpEstatusCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoExtendedDto.ToString();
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
          bool resultado = true;
          NinoDao nDao = new NinoDao(sqlConnection, sqlTransaction);
          listNinoDto = nDao.SEARCH_NINO_CURP_BY_ESTATUS(ninoExtendedDto);
          return resultado;
        }
        /// <summary>
        /// This field has no initialiser, so GetResultNino returns null until PerformOperation has
        /// run.
        /// </summary>
        List<NinoExtendedInscripcionDto> listNinoDto;

        public List<NinoExtendedInscripcionDto> GetResultNino()
        {
          return listNinoDto;
        }
        
    }
}
