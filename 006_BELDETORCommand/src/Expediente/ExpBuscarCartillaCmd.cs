/*
 * Gathers the vaccination entries for a CURP, the scheme id, a vaccine type for each entry, and
 * the matching NinoDto header with its sDescEstatus and sDescSala texts. PerformOperation chains
 * the private lookups. The scheme, type and header steps run only when the vaccination search
 * returns rows. The two description steps run only when the header lookup succeeds, since they
 * write into resultExtendedNinoDto. Results come out through three getters; when steps are
 * skipped, they return 0 for the scheme and null for the header.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarCartillaCmd : AbstractCmd
    {
        CartillaVacunacionDto cartillaVacunacionDto;
        List<CartillaVacunacionExtendedDto> listCartillaVacunacionDto;
        /// <summary>
        /// Stays 0 when no vaccination rows exist, because the scheme lookup is then never run.
        /// </summary>
        Int32 iEsquemaVacunacion = 0;
        NinoExtendedDto resultExtendedNinoDto;
        /// <summary>
        /// Pre-allocated so BuscarNinoByCurp can set the CURP filter on it before the lookup
        /// replaces it with the DAO's result.
        /// </summary>
        NinoDto resultNinoDto = new NinoDto();

        public ExpBuscarCartillaCmd(CartillaVacunacionDto dto)
        {
            this.cartillaVacunacionDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarCartillaCmd";
        }

        protected override string GetArgumentString()
        {
            return this.cartillaVacunacionDto.ToString();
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
            // Always true; an empty record or a missing header shows up only through the getters.
            Boolean x = true;

            if (BuscarCartilla())
            {
                BuscarEsquemaVacunacion();

                BuscarTipoVacuna();

                if (BuscarNinoByCurp())
                {
                    BuscarDescEstatusByCurp();

                    BuscarDescSalaByCurp();

                }

            }

            return x;
        }

        private bool BuscarCartilla()
        {
            bool x = false;

            CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(this.sqlConnection, this.sqlTransaction);
            listCartillaVacunacionDto = cartillaVacunacionDao.SEARCH_CARTILLA_BY_CURP(cartillaVacunacionDto);

            if (listCartillaVacunacionDto.Count > 0)
            {
                x = true;
            }
            else
            {
                x = false;
            }

            return x;
        }

        private bool BuscarEsquemaVacunacion()
        {
            bool x = true;

            EsquemaVacunacionDao esquemaVacunacionDao = new EsquemaVacunacionDao(this.sqlConnection, this.sqlTransaction);
            // The scheme is looked up by the CURP in the input dto, not by anything in the
            // vaccination rows.
            iEsquemaVacunacion = esquemaVacunacionDao.GET_ESQUEMA_VACUNACION(cartillaVacunacionDto.sCURPNino);

            return x;
        }

        private bool BuscarTipoVacuna()
        {
            bool x = true;

            VacunaDao vacunaDao = new VacunaDao(this.sqlConnection, this.sqlTransaction);
            VacunaDto vacunaDto;
            // Entries are updated in place, so the list returned by GetResultCartillaVacunacion
            // carries the vaccine type. An entry whose vaccine lookup returns null keeps whatever
            // iCveTipoVacuna the search gave it.
            foreach (CartillaVacunacionExtendedDto item in listCartillaVacunacionDto)
            {

                vacunaDto = new VacunaDto();
                vacunaDto.sCveVacuna = item.sCveVacuna;
                vacunaDto = vacunaDao.GET_VACUNAS_BY_CVEVACUNA(vacunaDto);

                if (vacunaDto != null)
                {
                    item.iCveTipoVacuna = vacunaDto.iCveTipoVacuna;
                }
            }

            return x;
        }

        private bool BuscarNinoByCurp()
        {
            bool x = false;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            resultNinoDto.sCURPNino = cartillaVacunacionDto.sCURPNino;
            // The filter object is replaced by the result. On null, resultExtendedNinoDto stays
            // unset and PerformOperation skips the description steps.
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(resultNinoDto);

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
                        
            // Queries with resultNinoDto, the record the lookup returned, and writes into the
            // extended copy built from it.
            resultExtendedNinoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(resultNinoDto);

            return x;
        }

        private bool BuscarDescSalaByCurp()
        {
            bool x = true;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);

            resultExtendedNinoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(resultNinoDto);
            return x;
        }

        public List<CartillaVacunacionExtendedDto> GetResultCartillaVacunacion()
        {
            return this.listCartillaVacunacionDto;
        }

        public Int32 GetResultEsquemaVacunacion()
        {
            return this.iEsquemaVacunacion;
        }

        public NinoExtendedDto GetResultNino()
        {
            return this.resultExtendedNinoDto;
        }    
    }
}
