/*
 * Fetches one CredencialExtendedDto with GET_CREDENCIAL_DATO, using the caller's dto as the
 * filter, and holds it for GetResult.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarDatosCredencialCmd : AbstractCmd
    {
        /// <summary>
        /// credencialDto is the filter passed in; credencialResultDto is the row read back, a
        /// separate reference.
        /// </summary>
        CredencialExtendedDto credencialDto, credencialResultDto;

        public ExpBuscarDatosCredencialCmd(CredencialExtendedDto dto)
        {
            this.credencialDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarDatosCredencialCmd";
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
            // Always true; whether anything was found shows only in GetResult, which holds
            // whatever the DAO returned.
            Boolean x = true;

            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);

            credencialResultDto = credencialDao.GET_CREDENCIAL_DATO(credencialDto);

            return x;
        }

        public CredencialExtendedDto GetResult()
        {
            return this.credencialResultDto;
        }

    }
}
