/*
 * Inserts one data-version record from the supplied DataVersionDto inside a transaction. Its
 * success is the boolean returned by INSERT_DATA_VERSION, so a failed insert makes
 * PerformOperation return false.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Database;

namespace BELDETOR.Command.Inicio
{
    public class InicioInsertaDataVersionCmd : AbstractCmd
    {
        DataVersionDto dataVersiondto = new DataVersionDto();

        public InicioInsertaDataVersionCmd(DataVersionDto dto)
        {
            this.dataVersiondto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InicioInsertaDataVersionCmd";
        }

        protected override String GetArgumentString()
        {
            return this.dataVersiondto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;

            if (InsertaRegistro())
            {
                result = true;
            }

            return result;
        }

        private Boolean InsertaRegistro()
        {
            // The initial true is always replaced by the DAO's answer below and never reaches the
            // caller on its own.
            Boolean result = true;

            DataVersionDao dataVersionDao = new DataVersionDao(sqlConnection, sqlTransaction);

            result = dataVersionDao.INSERT_DATA_VERSION(dataVersiondto);

            return result;
        }
    }
}
