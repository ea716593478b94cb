/*
 * Loads a record by the sCURPNino of the given BajaDto and, only if one is found, runs
 * BajasDao.SEARCH_CONSULTA_BAJAS with the same DTO. The loaded record is wrapped in a
 * NinoExtendedDto, given two description strings and exposed by GetResultDatosNino, while the
 * search rows come from GetResult. Success needs both a found record and a non-empty search list.
 */
using System.Collections.Generic;

using BELDETOR.Common.Security.Cryptography;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Bajas;

namespace BELDETOR.Command.Bajas
{
    public class BajasConsultarBajasCmd : AbstractCmd
    {
        NinoExtendedDto ninoDto;
        BajaDto bajasDto; 
        /// <summary>
        /// Starts as an empty list so the Count check in PerformOperation and GetResult still work
        /// when the search is skipped.
        /// </summary>
        List<BajaExtendedDto> listBajasDto = new List<BajaExtendedDto>();
        
        public BajasConsultarBajasCmd(BajaDto dto)
        {
            this.bajasDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "BajasConsultarBajasCmd";
        }

        protected override string GetArgumentString()
        {
            return bajasDto.ToString();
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
            bool result = false;

            BajasDao bjDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            
            result = obtieneDatosNino();
            
            // When obtieneDatosNino finds nothing, the search is skipped, the list stays empty and
            // the Count check below yields false.
            if (result) listBajasDto = bjDao.SEARCH_CONSULTA_BAJAS(bajasDto);

            // This overwrites the earlier result, so a found record with an empty search list
            // still fails.
            if (listBajasDto.Count > 0) result = true; else result = false;

            return result;
        }

        private bool obtieneDatosNino()
        {
            bool result = true;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            NinoDto nDto = new NinoDto();
            nDto.sCURPNino = bajasDto.sCURPNino;            
            // The DAO result replaces nDto; a null return leaves ninoDto unset and makes the
            // method return false.
            nDto = ninoDao.GET_NINO_BY_CURP(nDto);
            if (nDto != null)
            {
                ninoDto = new NinoExtendedDto(nDto);

                // Both description lookups pass the record returned by GET_NINO_BY_CURP rather
                // than the request DTO.
                ninoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(nDto);
                ninoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(nDto);
            }
            else result = false;
            return result;
        }
        
        public List<BajaExtendedDto> GetResult() { return listBajasDto; }
        public NinoExtendedDto GetResultDatosNino() { return ninoDto; }
    }
}
