/*
 * Loads the vaccination card entries for a CURP. When any exist, it loads the vaccination esquema
 * number, fills each entry's iCveTipoVacuna from the Vacuna lookup, then loads the Nino by the
 * same CURP. If the Nino is found, it adds the Nino's status and sala descriptions to an extended
 * Nino DTO. PerformOperation always returns true, so callers tell what was found from the getters:
 * the card list, the esquema number (0 when not loaded), and the Nino (null when not found or not
 * looked up).
 */
using System.Collections.Generic;
using BELDETOR.Common.Enums;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Common;
using BELDETOR.Framework.Cryptography;
using BELDETOR.Dto.Expediente;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarCartillaCmd : AbstractCmd
    {
        private CartillaVacunacionDto cartillaVacunacionDto;
        private List<CartillaVacunacionExtendedDto> listCartillaVacunacionDto;
        private NinoExtendedDto resultExtendedNinoDto;
        /// <summary>
        /// Stays 0 when the card search returns no entries, because the esquema lookup is then
        /// skipped.
        /// </summary>
        private int iEsquemaVacunacion = 0;

        /// <summary>
        /// Created up front so BuscarNinoByCurp can set sCURPNino on it before the query. The query
        /// result then replaces it and may be null.
        /// </summary>
        private NinoDto resultNinoDto = new NinoDto();

        public ExpBuscarCartillaCmd(CartillaVacunacionDto dto)
        {
          cartillaVacunacionDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarCartillaCmd";
        }

        protected override string GetArgumentString()
        {
            return cartillaVacunacionDto.ToString();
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

          // The steps run in this order because BuscarTipoVacuna walks the list that
          // BuscarCartilla filled. The two description lookups write into resultExtendedNinoDto,
          // which is set only when BuscarNinoByCurp returns true.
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
          return resultado;
        }

        private bool BuscarCartilla() 
        {
          bool resultado = false;
          CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
          listCartillaVacunacionDto = cartillaVacunacionDao.SEARCH_CARTILLA_BY_CURP(cartillaVacunacionDto);
          if (listCartillaVacunacionDto.Count > 0)
          {
            resultado = true;
          }
          else
          {
            resultado = false;
          }
          return resultado; 
        }

        private bool BuscarEsquemaVacunacion()
        {
          bool resultado = true;
          EsquemaVacunacionDao evDao = new EsquemaVacunacionDao(sqlConnection, sqlTransaction);
          // This lookup is keyed by the CURP string alone, not by the whole card DTO.
          iEsquemaVacunacion = evDao.GET_ESQUEMA_VACUNACION(cartillaVacunacionDto.sCURPNino);
          return resultado; 
        }

        private bool BuscarTipoVacuna()
        {
          bool resultado = true;
          VacunaDao vDao = new VacunaDao(sqlConnection, sqlTransaction);
          VacunaDto vDto;
          foreach (CartillaVacunacionExtendedDto item in listCartillaVacunacionDto)
          {
            vDto = new VacunaDto();
            vDto.sCveVacuna = item.sCveVacuna;
            vDto = vDao.GET_VACUNAS_BY_CVEVACUNA(vDto);
            // An entry whose vaccine is not found keeps its current iCveTipoVacuna.
            if (vDto != null)
            {
              item.iCveTipoVacuna = vDto.iCveTipoVacuna;
            }
          }
          return resultado;
        }

        private bool BuscarNinoByCurp()
        {
          bool resultado = false;
          NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
          resultNinoDto.sCURPNino = this.cartillaVacunacionDto.sCURPNino;
          resultNinoDto = ninoDao.GET_NINO_BY_CURP(resultNinoDto);
          if (resultNinoDto != null)
          {
            // Wraps the found Nino in the extended DTO that GetResultNino returns and that the
            // description lookups fill in.
            resultExtendedNinoDto = new NinoExtendedDto(resultNinoDto);
            resultado = true;
          }
          else
          {
            //No Existe
            resultado = false;
          }
          return resultado;
        }

        private bool BuscarDescEstatusByCurp()
        {
          bool resultado = true;
          NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
          // The found Nino record is passed here, unlike ExpBuscarCredencialesCmd, which passes
          // its input DTO.
          resultExtendedNinoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(resultNinoDto);
          return resultado;
        }

        private bool BuscarDescSalaByCurp()
        {
          bool resultado = true;
          NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
          resultExtendedNinoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(resultNinoDto);
          return resultado;
        }

        public List<CartillaVacunacionExtendedDto> GetResultCartillaVacunacion()
        {
          return listCartillaVacunacionDto;
        }
        public int GetResultEsquemaVacunacion()
        {
          return iEsquemaVacunacion;
        }
        public NinoExtendedDto GetResultNino()
        {
          return resultExtendedNinoDto;
        }
    }
}
