/*
 * Searches the block of attendance indicators for one date and refuses dates registered as
 * non-working. The date from the input DTO is first counted in the non-working days through
 * DiaNoLaborableDao. Only a count of zero leads to SEARCH_INDICADORES_BLOQUE, whose list GetResult
 * returns.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarIndicadoresCmd : AbstractCmd
    {
        private IndicadorPersonalExtendedDto indicadorDto;
        /// <summary>
        /// Stays null when the date is rejected, so GetResult returns null in that case.
        /// </summary>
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
            bool result = true;
            DiaNoLaborableDao diaNoLaborableDao = new DiaNoLaborableDao(sqlConnection, sqlTransaction);
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            DiaNoLaborableDto diaNoLaborableDto = new DiaNoLaborableDto();
            long iCont = 0;
            // dFecha is read through .Value, so the input DTO must carry a date.
            diaNoLaborableDto.dFechaProgramada = indicadorDto.dFecha.Value;
            iCont = diaNoLaborableDao.COUNT_DIA(diaNoLaborableDto);

            // For example, a count of 1 for the chosen date adds the validation error and skips
            // the search entirely.
            if (iCont > 0)//SI EL DIA FUE REGISTRADO COMO NO LABORADO BOTA ERROR
            {
                result = false;
                AddValidationError("No se puede registrar indicador para un dia no laborable.");//LITERAL
            }
            else
            {
                listIndicadorDto = indicadorPersonalDao.SEARCH_INDICADORES_BLOQUE(indicadorDto);
            }

            return result;

        }

        public List<IndicadorPersonalExtendedDto> GetResult()
        {
            return listIndicadorDto;
        }

    }
}
