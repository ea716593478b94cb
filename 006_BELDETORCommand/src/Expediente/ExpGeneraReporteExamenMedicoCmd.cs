/*
 * Loads a child's header record and the child's medical exams for a report, both from
 * ExamenMedicoDao and keyed by the caller's ExamenMedicoDto. PerformOperation runs BuscarMenor
 * and, only if a header is found, AsignaExamenMedico. Success requires both a header and at least
 * one exam, and no validation message is added on failure. The two getters return the stored
 * header and exam list.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Expediente;
using NinoExtendedDto = BELDETOR.Dto.Inscripcion.NinoExtendedDto;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpGeneraReporteExamenMedicoCmd
    /// </summary>
    public class ExpGeneraReporteExamenMedicoCmd : AbstractCmd
    {
        /// <summary>
        /// The caller's request, passed as given to both DAO calls.
        /// </summary>
        private ExamenMedicoDto examenMedicoDto;

        private NinoExtendedDto resultNinosExtendedDto;
        /// <summary>
        /// Starts empty, so GetResultExamenMedico returns an empty list before a search runs. After
        /// AsignaExamenMedico it holds the DAO's list.
        /// </summary>
        private List<ExamenMedicoExtendedDto> resultExamenMedicoDto = new List<ExamenMedicoExtendedDto>();

        /// <summary>
        /// ExpGeneraReporteExamenMedicoCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpGeneraReporteExamenMedicoCmd(ExamenMedicoDto dto)
        {
            examenMedicoDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpGeneraReporteExamenMedicoCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return examenMedicoDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return false;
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

            if (BuscarMenor())
            {
                if (AsignaExamenMedico())
                {
                    retorno = true;
                }
            }
            return retorno;
        }

        private bool BuscarMenor()
        {
            bool retorno = false;

            ExamenMedicoDao examenMedicoDao
                = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            resultNinosExtendedDto = examenMedicoDao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);

            if (resultNinosExtendedDto != null)
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }

            return retorno;
        }

        private bool AsignaExamenMedico()
        {
            bool retorno = false;

            ExamenMedicoDao examenMedicoDao
                 = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            resultExamenMedicoDto = examenMedicoDao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedicoDto);

            // Count is read directly, so this line needs a non-null list from the DAO. Zero exams
            // makes the command fail even though the header was found, and the empty list stays in
            // the field.
            if (resultExamenMedicoDto.Count > 0)
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }

            return retorno;
        }

        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>resultNinosExtendedDto</returns>
        public NinoExtendedDto GetResultNino()
        {
            return resultNinosExtendedDto;
        }

        /// <summary>
        /// GetResult
        /// </summary>
        /// <returns>resultExamenMedicoDto</returns>
        public List<ExamenMedicoExtendedDto> GetResultExamenMedico()
        {
            return resultExamenMedicoDto;
        }
    }
}
