/*
 * Inserts a version record for a unit through DataVersionUnidadDao.INSERT_VERSION, inside a
 * transaction. The DataVersionUnidadExtendedDto given to the constructor is both the logged
 * argument and the inserted data. The DAO's boolean becomes the command's result.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dao.DataSync;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.DataSync;

namespace BELDETOR.Command.Sistema
{
    public class SistInsertarVersionCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private DataVersionUnidadExtendedDto DVUnidadExtendedDto;
        #endregion

        public SistInsertarVersionCmd(DataVersionUnidadExtendedDto dto)
        {
            DVUnidadExtendedDto = dto;
            // Sets the base-class flag bIsEncrypted; how it is used is decided in AbstractCmd.
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistInsertarVersionCmd";
        }

        protected override string GetArgumentString()
        {
            return DVUnidadExtendedDto.ToString();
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

            // Built on the base connection and transaction, so the insert runs in the transaction
            // declared by IsTransactional.
            DataVersionUnidadDao DVUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            Result = DVUnidadDao.INSERT_VERSION(DVUnidadExtendedDto);

            return Result;
        }
    }
}
