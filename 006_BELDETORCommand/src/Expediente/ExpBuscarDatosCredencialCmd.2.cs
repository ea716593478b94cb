/*
 * Fetches the data of one credential through GET_CREDENCIAL_DATO and exposes it through GetResult.
 * PerformOperation always returns true, so a null result is how a caller sees that nothing was
 * found.
 */
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using BELDETOR.Common.Enums;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarDatosCredencialCmd : AbstractCmd
    {
      private CredencialExtendedDto credencialDto;
      private CredencialExtendedDto credencialResultDto;

      public ExpBuscarDatosCredencialCmd(CredencialExtendedDto dto)
      {
        credencialDto = dto;
        bIsEncrypted = true;
      }

      protected override string GetName()
      {
          return "ExpBuscarDatosCredencialCmd";
      }

      protected override string GetArgumentString()
      {
          return credencialDto.ToString();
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

        CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
        credencialResultDto = credencialDao.GET_CREDENCIAL_DATO(credencialDto);

        return resultado;
      }

      public CredencialExtendedDto GetResult()
      {
        return credencialResultDto;
      }
    }
}
