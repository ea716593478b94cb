/*
 * Saves a child's medical exam as either an update or an insert. PerformOperation searches
 * existing exams by the request, updates when exactly one comes back and inserts otherwise.
 * GetResult returns the list from that search.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpRegistraExamenMedicoCmd
    /// </summary>
    public class ExpRegistraExamenMedicoCmd : AbstractCmd
    {
        private ExamenMedicoDto examenMedDto;
        /// <summary>
        /// Holds the search result from before the write, so it does not show the updated or
        /// inserted exam. It is null until PerformOperation runs.
        /// </summary>
        List<ExamenMedicoExtendedDto> listExamenMedDto;

        /// <summary>
        /// ExpRegistraExamenMedicoCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpRegistraExamenMedicoCmd(ExamenMedicoDto dto)
        {
            examenMedDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpRegistraExamenMedicoCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return examenMedDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return true; 
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool retorno = false;

            ExamenMedicoDao examenMedicoDao
                = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            listExamenMedDto = examenMedicoDao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedDto);

            // Only a count of exactly one triggers an update, while zero and two or more both lead
            // to an insert. For example, two existing exams give an insert, not an update.
            if (listExamenMedDto.Count == 1)
            {
                examenMedicoDao.UPDATE_EXAMEN_MEDICO(examenMedDto);
                retorno = true;
            }
            else
            {
                examenMedicoDao.INSERT_EXAMEN_MEDICO(examenMedDto);
                retorno = true;
            }
            // Both branches report true, and the DAO write results are not read.
            return retorno;
        }
        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>listExamenMedDto</returns>
        public List<ExamenMedicoExtendedDto> GetResult()
        {
            return listExamenMedDto;
        }
    }
}
