/*
 * Encrypted, read-only command that gathers a child's OMS 2006 evaluation rows together with the
 * child's own details. PerformOperation first loads the evaluations for the CURP in the given DTO.
 * obtieneDatosNino then loads the child by the same CURP and adds status and sala descriptions.
 * Both results are kept for separate getters.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    public class ExpPesoTallaCargaEvaluacionesPesoTallaOMS2006 : AbstractCmd
    {
        private NinoTallaPesoDto ninoTallaPesoDto = null;
        NinoExtendedDto ninoDto;
        List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto = new List<NinoTallaPesoExtendedDto>();
        public ExpPesoTallaCargaEvaluacionesPesoTallaOMS2006(NinoTallaPesoDto dto)
        {
            this.ninoTallaPesoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpPesoTallaCargaEvaluacionesPesoTallaOMS2006";
        }

        protected override string GetArgumentString()
        {
            return this.ninoTallaPesoDto.ToString();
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
            NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
            listNinoTallaPesoDto = ninoTallaPesoDao.SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006(this.ninoTallaPesoDto);
            // A list count is never below zero, so the outcome is decided by obtieneDatosNino. The
            // evaluation list is kept even when the child lookup returns nothing.
            if (listNinoTallaPesoDto.Count >= 0 && obtieneDatosNino())
                resultado = true;
            else
               resultado = false;
            return resultado;
        }

        private bool obtieneDatosNino()
        {
            bool resultado = true;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto nno = new NinoDto();
            nno.sCURPNino = ninoTallaPesoDto.sCURPNino;

            nno = ninoDao.GET_NINO_BY_CURP(nno);
            // Status and sala descriptions are fetched only when the child exists, and they are
            // written into a NinoExtendedDto built from the found record. When the CURP matches no
            // child, ninoDto stays null and the method returns false.
            if (nno != null)
            {
                ninoDto = new NinoExtendedDto(nno);
                ninoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(nno);
                ninoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(nno); 
            }
            else
                resultado = false;

            return resultado;
        }
        public List<NinoTallaPesoExtendedDto> GetResult()
        {
            return listNinoTallaPesoDto;
        }
        public NinoExtendedDto GetResultDatosNino()
        {
            return ninoDto;
        }
    }
}
