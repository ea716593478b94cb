/*
 * Fetches the children returned by ExamenMedicoDao.SEARCH_NINOS_CON_REVALORACION for the filter
 * DTO given to the constructor. PerformOperation stores the list and returns true only when it has
 * rows. GetResult returns the list afterwards, and GetArgumentString renders the filter through
 * its ToString.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionReporteNinosRevaloracionCmd : AbstractCmd
    {
        private ExamenMedicoExtendedDto examenMedicoExtendedDto;
        private List<ExamenMedicoExtendedDto> listExamenMedicoDto;

        public InscripcionReporteNinosRevaloracionCmd(ExamenMedicoExtendedDto dto)
        {
            examenMedicoExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionReporteNinosRevaloracionCmd";
        }
        protected override string GetArgumentString()
        {
            // Requires a non-null DTO from the constructor, since ToString is called on it
            // directly.
            return examenMedicoExtendedDto.ToString();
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

            ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
            listExamenMedicoDto = examenMedicoDao.SEARCH_NINOS_CON_REVALORACION(examenMedicoExtendedDto);

            // An empty result makes the command report false, though GetResult still returns the
            // empty list.
            if (listExamenMedicoDto.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }
        /// <summary>
        /// Null if PerformOperation has not run, because the list field has no initial value.
        /// </summary>
        public List<ExamenMedicoExtendedDto> GetResult()
        {
            return listExamenMedicoDto;

        }
    }
}
