/*
 * Looks up the block indicators for a date, but first refuses any date that is registered as a
 * non-working day. The non-working-day count is keyed only by the indicator's date. The search
 * runs only when that count is zero, and its list is then read through GetResult.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarIndicadoresCmd : AbstractCmd
    {
        private IndicadorPersonalExtendedDto indicadorDto;
        private List<IndicadorPersonalExtendedDto> listIndicadorDto;

        public PersonalBuscarIndicadoresCmd(IndicadorPersonalExtendedDto dto)
        {
            indicadorDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalBuscarIndicadoresCmd";
        }
        protected override string GetArgumentString()
        {
            return indicadorDto.ToString();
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
            bool bEsCorrecto = true;
            DiaNoLaborableDao _daoDia = new DiaNoLaborableDao(sqlConnection, sqlTransaction);
            IndicadorPersonalDao _dao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            DiaNoLaborableDto _dto = new DiaNoLaborableDto();
            long ldiaNoLaborable = 0;
            // The date is nullable, and .Value is taken for the count lookup.
            _dto.dFechaProgramada = indicadorDto.dFecha.Value;
            ldiaNoLaborable = _daoDia.COUNT_DIA(_dto);
            // Any count above zero, even 1, adds the error and skips the search, so
            // listIndicadorDto stays null.
            if (ldiaNoLaborable > 0)
            {
                bEsCorrecto = false;
                AddValidationError("No se puede registrar indicador para un dia no laborable.");
            }
            else
            {
                listIndicadorDto = _dao.SEARCH_INDICADORES_BLOQUE(indicadorDto);
            }
            return bEsCorrecto;
        }

        /// <summary>
        /// Null before execution or when the date was refused; otherwise the list from
        /// SEARCH_INDICADORES_BLOQUE.
        /// </summary>
        public List<IndicadorPersonalExtendedDto> GetResult()
        {
            return listIndicadorDto;
        }

 

    }
}
