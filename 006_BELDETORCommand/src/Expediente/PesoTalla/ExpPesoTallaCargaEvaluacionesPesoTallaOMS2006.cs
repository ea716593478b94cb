/*
 * Loads a child's OMS 2006 weight and height evaluations by CURP, together with the child's own
 * record. It succeeds only when the child is found. The child record is wrapped in a
 * NinoExtendedDto, and two more NinoDao calls add status and room descriptions to it. Both results
 * are read through the getters after PerformOperation.
 */
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente.PesoTalla;
using System.Collections.Generic;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    public class ExpPesoTallaCargaEvaluacionesPesoTallaOMS2006 : AbstractCmd
    {
        /// <summary>
        /// Input filter; its sCURPNino is used both for the evaluation search and for the child
        /// lookup.
        /// </summary>
        private NinoTallaPesoDto ninoTallaPesoDto;
        private NinoExtendedDto ninoDto;
        /// <summary>
        /// Starts empty, so GetResult returns an empty list, not null, before the command runs.
        /// </summary>
        private List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto = new List<NinoTallaPesoExtendedDto>();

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
            return ninoTallaPesoDto.ToString();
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
            bool flag = true;
            NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);
            this.listNinoTallaPesoDto = ninoTallaPesoDao.SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006(this.ninoTallaPesoDto);
            // Count is never negative, so the first test is true for any non-null list and the
            // result depends on obtieneDatosNino. A null list from the DAO would throw here
            // instead.
            if (this.listNinoTallaPesoDto.Count >= 0 && obtieneDatosNino())
                return true;
            return false;
        }

        /// <summary>
        /// Returns false and leaves ninoDto null when no child matches the CURP.
        /// </summary>
        private bool obtieneDatosNino()
        {
            bool flag = true;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            NinoDto dto = new NinoDto();
            dto.sCURPNino = this.ninoTallaPesoDto.sCURPNino;
            dto = ninoDao.GET_NINO_BY_CURP(dto);
            if (dto != null)
            {
                this.ninoDto = new NinoExtendedDto(dto);
                // The two description lookups take the base NinoDto returned by the first query.
                this.ninoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(dto);
                this.ninoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(dto);
            }
            else
                flag = false;
            return flag;
        }

        public List<NinoTallaPesoExtendedDto> GetResult()
        {
            return this.listNinoTallaPesoDto;
        }

        public NinoExtendedDto GetResultDatosNino()
        {
            return this.ninoDto;
        }
    }
}
