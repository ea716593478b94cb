/*
 * Fetches medical exam records through ExamenMedicoDao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO, using
 * the dto given to the constructor, and stores them for GetResult. The command reports success
 * after the search whatever it returns. Whether an exam exists is left to the caller to judge from
 * the list.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente
{    
    public class ExpExisteExamenMedicoCmd : AbstractCmd
    {
        private ExamenMedicoDto examenMedDto;
        /// <summary>
        /// Null until PerformOperation runs, so GetResult called earlier returns null.
        /// </summary>
        private List<ExamenMedicoExtendedDto> listExamenMedDto;

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dto"></param>
        public ExpExisteExamenMedicoCmd(ExamenMedicoDto dto)
        {
            examenMedDto = dto;
            
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpExisteExamenMedicoCmd";
        }

        protected override string GetArgumentString()
        {
            return examenMedDto.ToString();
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
            bool resultado = false;

            ExamenMedicoDao objDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            listExamenMedDto = objDao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedDto);
            
            resultado = true;

            return resultado;
        }

        public List<ExamenMedicoExtendedDto> GetResult()
        {
            return listExamenMedDto;

        }

    }
}
