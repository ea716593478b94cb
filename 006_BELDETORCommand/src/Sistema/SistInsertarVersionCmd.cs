using BELDETOR.Dto.DataSync;
using BELDETOR.Dao.DataSync;

namespace BELDETOR.Command.Sistema
{
    /// <summary>
    /// Inserts a data-version row for a unit within the command's transaction.
    /// </summary>
    public class SistInsertarVersionCmd : AbstractCmd
    {
        private DataVersionUnidadExtendedDto DVUnidadExtendedDto;

        public SistInsertarVersionCmd(DataVersionUnidadExtendedDto dto)
        {
            DVUnidadExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistInsertarVersionCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            // The constructor DTO must not be null, because ToString is called on it.
            return DVUnidadExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        //Validamos los datos de entrada
        protected override bool IsValidInput()
        {
            return true;
        }

        //Ejecutamos la operación en la base de datos
        protected override bool PerformOperation()
        {
            bool bres = false;

            DataVersionUnidadDao DVUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            // The command result is the DAO's boolean directly. Nothing else is checked here.
            bres = DVUnidadDao.INSERT_VERSION( DVUnidadExtendedDto);
            
            return bres;
        }
    }
}
