/*
 * Fetches a credential's photo record with GET_FOTO_CREDENCIAL, filtered by the caller's
 * CredencialDto, and exposes it through GetResult.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarFotoCredencialCmd : AbstractCmd
    {
        CredencialDto credencialDto;
        /// <summary>
        /// Typed as the extended dto, although the filter is the base CredencialDto.
        /// </summary>
        CredencialExtendedDto credencialResultDto;

        public ExpBuscarFotoCredencialCmd(CredencialDto dto)
        {
            this.credencialDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarFotoCredencialCmd";
        }

        protected override string GetArgumentString()
        {
            return this.credencialDto.ToString();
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
            // Always true; a missing photo shows up only in credencialResultDto, as whatever the
            // DAO returned.
            Boolean x = true;

            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);

            credencialResultDto = credencialDao.GET_FOTO_CREDENCIAL(credencialDto);

            return x;
        }

        public CredencialExtendedDto GetResult()
        {
            return this.credencialResultDto;
        }
    }
}
