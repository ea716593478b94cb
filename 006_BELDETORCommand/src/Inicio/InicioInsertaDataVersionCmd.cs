/*
 * Inserts one data version record from the given DataVersionDto through DataVersionDao, inside a
 * transaction. PerformOperation returns whatever INSERT_DATA_VERSION returns, passed through the
 * InsertaRegistro helper. The class has no result getter, so the command's boolean is its only
 * outcome.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inicio
{
    public class InicioInsertaDataVersionCmd : AbstractCmd
    {
        DataVersionDto dataVersiondto = new DataVersionDto();

        #region Constructores
        public InicioInsertaDataVersionCmd(DataVersionDto dto)
        {
            this.dataVersiondto = dto;
            bIsEncrypted = true;
        }
        #endregion Constructores

        #region Metodos
        protected override string GetName()
        {
            return "InicioInsertaDataVersionCmd";
        }

        protected override string GetArgumentString()
        {
            return dataVersiondto.ToString();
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
            bool exit = false;

            if (InsertaRegistro())
            {
                exit = true;
            }

            return exit;
        }

        private bool InsertaRegistro()
        {
            // The initial true is overwritten by the DAO's result, so a failed insert makes the
            // whole command fail.
            bool exit = true;

            DataVersionDao dataVersionDao = new DataVersionDao(sqlConnection, sqlTransaction);
            exit = dataVersionDao.INSERT_DATA_VERSION(dataVersiondto);

            return exit;
        }
        #endregion Metodos

    }
}
