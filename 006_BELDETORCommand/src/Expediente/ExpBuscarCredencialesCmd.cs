/*
 * Loads a NinoDto by CURP. For a record whose siCveEstatus is 3 or 5, it adds the status and sala
 * descriptions and a list of CredencialExtendedDto entries, each with a printable flag. The record
 * lookup runs first because every later step writes into resultExtendedNinoDto. PuedeImprimirse
 * runs only after BuscarCredencialesByCurp has filled listCredenciales. A missing record adds a
 * validation error; a record with any other status returns false without one.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarCredencialesCmd : AbstractCmd
    {
        NinoDto ninoDto, resultNinoDto;
        NinoExtendedDto resultExtendedNinoDto;
        List<CredencialExtendedDto> listCredenciales;

        public ExpBuscarCredencialesCmd(NinoDto dto)
        {
            this.ninoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarCredencialesCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ninoDto.ToString();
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
            Boolean x = false;

            if (BuscarNinoByCurp())
            {
                // Only siCveEstatus 3 or 5 go further; for any other value x stays false and no
                // validation message is added.
                if (resultExtendedNinoDto.siCveEstatus == 3 || resultExtendedNinoDto.siCveEstatus == 5)
                {
                    BuscarDescEstatusByCurp();
                    BuscarDescSalaByCurp();

                    if(BuscarCredencialesByCurp())
                    {                     
                        PuedeImprimirse();
                    }
                    // True once the status check passes, even if no credentials were found.
                    x = true;
                }
            }
            else
            {
                AddValidationError("No existen credenciales para este CURP.");
                x = false;
            }

            return x;
        }

        private bool BuscarNinoByCurp()
        {
            bool x = false;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);


            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if (resultNinoDto != null)
            {
                resultExtendedNinoDto = new NinoExtendedDto(resultNinoDto);
                x = true;
            }
            else
            {
                x = false;
            }

            return x;
        }

        private bool BuscarDescEstatusByCurp()
        {
            bool x = true;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

            // The description queries use the caller's ninoDto, not the record the lookup
            // returned.
            resultExtendedNinoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(ninoDto);
            return x;
        }

        private bool BuscarDescSalaByCurp()
        {
            bool x = true;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

            resultExtendedNinoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(ninoDto);
            return x;
        }

        private bool BuscarCredencialesByCurp()
        {
            bool x = false;

            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            CredencialDto credencialDto = new CredencialDto();

            credencialDto.sCURPNino = ninoDto.sCURPNino;
            listCredenciales = credencialDao.SEARCH_PERSONAS_BY_CURP(credencialDto);

            if (listCredenciales.Count > 0)
            {
                foreach (CredencialExtendedDto item in listCredenciales)
                {
                    // siFolio is checked against null before use. For example 12 becomes "12",
                    // while null or a negative value becomes an empty string.
                    item.sFolio = (item.siFolio != null && item.siFolio >= 0) ? item.siFolio.ToString() : ""; 
                }
                x = true;
            }
            else
            {
                x = false;
            }

            return x;
        }

        private bool PuedeImprimirse()
        {
            bool x = true;

            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            CredencialDto dto;
            // Each credential is read again by CURP and folio. If that read returns null, the
            // entry is marked not printable.
            foreach (CredencialExtendedDto item in listCredenciales)
            {
                dto = new CredencialDto();
                dto.sCURPNino = item.sCURPNino;
                dto.siFolio = item.siFolio;

                dto = credencialDao.GET_CREDENCIAL(dto);

                item.bPuedeImprimirse = (dto!=null)? dto.bPuedeImprimirse : false; 
            }
            return x;
        }

        public NinoExtendedDto GetResultNino()
        {
            return this.resultExtendedNinoDto;
        }

        public List<CredencialExtendedDto> GetResultCredenciales()
        {
            // Null when the status check failed, because the search never ran.
            return this.listCredenciales;
        }

    }
}
