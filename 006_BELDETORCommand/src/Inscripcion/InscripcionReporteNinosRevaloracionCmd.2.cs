/*
 * Lists the exam records that SEARCH_NINOS_CON_REVALORACION returns for the
 * ExamenMedicoExtendedDto filter given to the constructor. PerformOperation passes the filter
 * unchanged, stores the returned list and returns true only when it holds at least one item.
 * GetResult returns that list, or null before PerformOperation runs.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Command;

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
            // Throws NullReferenceException when the constructor received a null filter.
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
            bool resultado = false;
            ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
            listExamenMedicoDto = examenMedicoDao.SEARCH_NINOS_CON_REVALORACION(examenMedicoExtendedDto);
            if (listExamenMedicoDto.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }
        public List<ExamenMedicoExtendedDto> GetResult()
        {
            return listExamenMedicoDto;
        }
    }
}
