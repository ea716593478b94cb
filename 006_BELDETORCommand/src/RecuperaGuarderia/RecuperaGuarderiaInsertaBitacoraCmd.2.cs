/*
 * Inserts one RCG_BitacoraDto record through RCG_BitacoraDao.INSERT_BITACORA and declares itself
 * transactional to AbstractCmd. The DTO is fixed at construction. The DAO's boolean becomes the
 * command's result, so a false from the DAO is how a caller sees a failed insert.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Dto.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaInsertaBitacoraCmd : AbstractCmd
    {
        private RCG_BitacoraDto dtoRCGBitacora;

        public RecuperaGuarderiaInsertaBitacoraCmd(RCG_BitacoraDto dto)
        {
            dtoRCGBitacora = dto;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaInsertaBitacoraCmd";
        }

        protected override string GetArgumentString()
        {
            // dtoRCGBitacora comes straight from the constructor with no null check, so a null DTO
            // makes this ToString call throw.
            return dtoRCGBitacora.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool Result = false;
            // The DAO is built on the base class's connection and transaction, so the insert runs
            // within the transaction this command declared.
            RCG_BitacoraDao recuperacionGuarderiaInsert = new RCG_BitacoraDao(sqlConnection, sqlTransaction);
            Result = recuperacionGuarderiaInsert.INSERT_BITACORA(dtoRCGBitacora);

            return Result;
        }

        
    }
}
