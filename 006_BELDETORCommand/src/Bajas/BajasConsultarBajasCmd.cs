/*
 * Looks up a child by the CURP carried in a BajaDto, enriches it with status and room
 * descriptions, and then, only if the child exists, searches that child's bajas. PerformOperation
 * calls obtieneDatosNino first, and its result gates the baja search. The command succeeds only
 * when the search returns at least one row. GetResultDatosNino still returns the child data when
 * the child exists but has no bajas.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;

namespace BELDETOR.Command.Bajas
{
    public class BajasConsultarBajasCmd : AbstractCmd
    {
        #region Private
        /// <summary>
        /// Null until obtieneDatosNino finds a child, and stays null when the CURP does not match.
        /// </summary>
        NinoExtendedDto ninoDto;
        BajaDto bajasDto;
        /// <summary>
        /// Starts as an empty list so the Count check after the search works even when the search
        /// is skipped.
        /// </summary>
        List<BajaExtendedDto> listBajasDto = new List<BajaExtendedDto>(); 
        #endregion
        #region Public
        public BajasConsultarBajasCmd(BajaDto dto)
        {
            bajasDto = dto;
            bIsEncrypted = true;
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
            bool x = false;
            BajasDao bajaDao = new BajasDao(sqlConnection, sqlTransaction);
            x = obtieneDatosNino();
            // When no child matched, the search is skipped and the empty initial list makes the
            // command return false.
            if (x)
                listBajasDto = bajaDao.SEARCH_CONSULTA_BAJAS(bajasDto);
            if (listBajasDto.Count > 0)
                x = true;
            else x = false;
            return x;
        }
        /// <summary>
        /// Copies only the CURP into a fresh NinoDto, loads the child, and on a hit wraps it in
        /// NinoExtendedDto and fills two descriptions with two extra queries keyed by the same
        /// child; returns false when no child is found.
        /// </summary>
        private bool obtieneDatosNino()
        {
            bool x = true;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto ninosDto = new NinoDto();
            ninosDto.sCURPNino = bajasDto.sCURPNino;
            ninosDto = ninoDao.GET_NINO_BY_CURP(ninosDto);
            if(ninosDto != null){
                ninoDto = new NinoExtendedDto(ninosDto);
                //Descripcion del estatus
                ninoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(ninosDto);
                //Descripcion de la sala
                ninoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(ninosDto);
            }
            else x = false;
            return x;
        }        
        public List<BajaExtendedDto> GetResult()
        {
            return listBajasDto;
        }
        /// <summary>
        /// Null when no child matched the CURP.
        /// </summary>
        public NinoExtendedDto GetResultDatosNino()
        {
            return ninoDto;
        }
        #endregion
    }
}
