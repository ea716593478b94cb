/*
 * Looks up the non-working days matching the given DiaNoLaborableDto through
 * DiaNoLaborableDao.SEARCH_DIAS_NO_LABORABLES_FECHA, keeps the list, and exposes it through
 * GetDiasNoLaborables after PerformOperation has run.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa
{
    public class PlacaBuscarDiaNoLaborableFechaCmd : AbstractCmd
    {
        private DiaNoLaborableDto diaNoLaborableDto;
        private List<DiaNoLaborableDto> listDiaNoLaborableDto;

        public PlacaBuscarDiaNoLaborableFechaCmd(DiaNoLaborableDto dto) 
        {
            this.diaNoLaborableDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaBuscarDiaNoLaboradoFechaCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Relies on the dto's own ToString, so a null dto passed to the constructor makes this
        /// throw.
        /// </summary>
        protected override string GetArgumentString()
        {
            return diaNoLaborableDto.ToString();
        }

        /// <summary>
        /// Success means at least one match: an empty list yields false, though that empty list is
        /// still stored and returned by GetDiasNoLaborables.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool result = false;

            DiaNoLaborableDao objDiasNoLabDao = new DiaNoLaborableDao(sqlConnection,sqlTransaction);
            listDiaNoLaborableDto = objDiasNoLabDao.SEARCH_DIAS_NO_LABORABLES_FECHA(diaNoLaborableDto);

            result = listDiaNoLaborableDto.Count > 0;

            return result;
        }

        /// <summary>
        /// Returns null if PerformOperation has not run.
        /// </summary>
        public List<DiaNoLaborableDto> GetDiasNoLaborables()
        {
            return listDiaNoLaborableDto;
        }
    }
}
