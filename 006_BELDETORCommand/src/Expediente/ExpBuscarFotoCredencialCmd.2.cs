/*
 * Fetches a credential's photo record through GET_FOTO_CREDENCIAL and exposes it through
 * GetResult. PerformOperation always returns true, so a null result means nothing was found.
 */
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarFotoCredencialCmd : AbstractCmd
    {
      private CredencialDto credencialDto;
      private CredencialExtendedDto credencialResultDto;

      public ExpBuscarFotoCredencialCmd(CredencialDto dto)
      {
        credencialDto = dto;
        bIsEncrypted = true;
      }

      protected override string GetName()
      {
          return "ExpBuscarFotoCredencialCmd";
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
        credencialResultDto = credencialDao.GET_FOTO_CREDENCIAL(credencialDto);

        return resultado;
      }

      public CredencialExtendedDto GetResult()
      {
        return credencialResultDto;
      }
    }
}
