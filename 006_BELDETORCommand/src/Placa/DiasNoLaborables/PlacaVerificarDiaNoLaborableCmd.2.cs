/*
 * Checks one non-working-day record against the database and keeps the answer for the caller.
 * PerformOperation sends the DTO to DiaNoLaborableDao.VERIFICA_DIA and stores the yes/no result in
 * bEsDia, which GetResultEsDia then returns.
 */
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.DiasNoLaborables
{
    public class PlacaVerificarDiaNoLaborableCmd : AbstractCmd
    {
        private DiaNoLaborableDto diaNoLaborableDto;
        /// <summary>
        /// Stays false until PerformOperation runs, so reading the result before that gives false.
        /// </summary>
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
            return this.diaNoLaborableDto.ToString();
        }
        protected override bool PerformOperation()
        {
            bool bValidated = false;
            var diaNoLaborableDao = new Dao.DiaNoLaborableDao(sqlConnection, sqlTransaction);
                
                // The DAO answer goes only to bEsDia. The method's own return value is true
                // whether or not the day matched.
                bEsDia = diaNoLaborableDao.VERIFICA_DIA(diaNoLaborableDto);

            bValidated = true;
            return bValidated;
        }

        public bool GetResultEsDia()
        {
            return bEsDia;
        }
    }
}
