/*
 * Loads a child's height and weight history by CURP, together with the child's extended record.
 * PerformOperation first fills the list through NinoTallaPesoDao. It then calls obtieneDatosNino,
 * which builds a separate NinoDto holding only the CURP, fetches the child through NinoDao and
 * adds the status and room descriptions. The operation succeeds only if the child is found. The
 * two results are read afterwards through GetResult and GetResultDatosNino.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarNinoTallaPesoCmd : AbstractCmd
    {
        /// <summary>
        /// Starts as an empty list, so GetResult returns an empty list rather than null before
        /// PerformOperation runs. The DAO call then replaces it.
        /// </summary>
        private List<NinoTallaPesoDto> listNinoTallaPesoDto = new List<NinoTallaPesoDto>();
        private NinoTallaPesoDto ninoTallaPesoDto;
        private NinoExtendedDto ninoDto;

        public ExpBuscarNinoTallaPesoCmd(NinoTallaPesoDto dto)
        {
            ninoTallaPesoDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpBuscarNinoTallaPesoCmd";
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
            bool resultado = true;
            NinoTallaPesoDao daneoTallaPeso = new NinoTallaPesoDao(sqlConnection, sqlTransaction);

            listNinoTallaPesoDto = daneoTallaPeso.SEARCH_NINO_TALLA_PESO_POR_CURP(ninoTallaPesoDto);
 
            

            if (listNinoTallaPesoDto.Count >= 0 && obtieneDatosNino())
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        /// <summary>
        /// Returns false when GET_NINO_BY_CURP gives null. In that case ninoDto stays null, so
        /// GetResultDatosNino returns null.
        /// </summary>
        private bool obtieneDatosNino()
        {
            bool resultado = true;
            NinoDao ninoDao = new NinoDao(sqlConnection,sqlTransaction);
            NinoDto resultNinoDto;

            NinoDto dtoNino = new NinoDto();
            dtoNino.sCURPNino = ninoTallaPesoDto.sCURPNino;
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(dtoNino);
            if (resultNinoDto!=null)
            {
                // Wraps the base record in NinoExtendedDto first. Both description lookups then
                // take the base record as their query and write into the wrapper.
                ninoDto = new NinoExtendedDto(resultNinoDto);
                ninoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(resultNinoDto);
                ninoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(resultNinoDto);
                
            }
            else
            {
                resultado = false;
            }


            return resultado;



        }

        public List<NinoTallaPesoDto> GetResult()
        {
            return listNinoTallaPesoDto;
        }

        public NinoExtendedDto GetResultDatosNino()
        {
            return ninoDto;
        }

    }
}
