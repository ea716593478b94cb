/*
 * Checks one non-working-day record against the database through the DAO's VERIFICA_DIA call and
 * exposes the yes or no answer through GetResultEsDia.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.DiasNoLaborables
{
    public class PlacaVerificarDiaNoLaborableCmd : AbstractCmd
    {
        private DiaNoLaborableDto diaNoLaborableDto;
        private bool bEsDia = false;

        public PlacaVerificarDiaNoLaborableCmd(DiaNoLaborableDto dto)
        {
            this.diaNoLaborableDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PlacaVerificarDiaNoLaborableCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            // The dto passed to the constructor must not be null, since ToString is called on it
            // directly to build the argument text.
            return diaNoLaborableDto.ToString();
        }

        protected override bool PerformOperation()
        {
            // lResult only turns true after VERIFICA_DIA returns, so the method reports success
            // whenever the DAO call does not throw. bEsDia stays false until then.
            bool lResult = false;
            var diaNoLaborableDao = new DiaNoLaborableDao(sqlConnection, sqlTransaction);
            bEsDia = diaNoLaborableDao.VERIFICA_DIA(diaNoLaborableDto);
            lResult = true;
            return lResult;
        }

        public bool GetResultEsDia()
        {
            return bEsDia;
        }
    }
}
