/*
 * Inserts one DataVersionUnidadDto through DataVersionUnidadDao.INSERT_DATAVERSIONUNIDAD as a
 * transactional command. The DTO passed to the constructor is both the logged argument and the
 * inserted data. The DAO's boolean is returned unchanged as the command's result.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.RecuperacionGuarderia;


namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaInsertaDataVersionUnidadCmd : AbstractCmd
    {
        private DataVersionUnidadDto dtoVersionUnidad;

        public RecuperaGuarderiaInsertaDataVersionUnidadCmd(DataVersionUnidadDto dto)
        {
            dtoVersionUnidad = dto;
        }

        protected override string GetName()
        {
            // The reported name omits the Cmd suffix that the class name carries, so searching
            // logs by class name will not match it.
            return "RecuperaGuarderiaInsertaDataVersionUnidad";
        }

        protected override string GetArgumentString()
        {
            return dtoVersionUnidad.ToString();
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
            // Built on the base connection and transaction, so the insert runs inside the
            // transaction that IsTransactional requests.
            DataVersionUnidadDao recuperacionGuarderiaInsert = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            Result = recuperacionGuarderiaInsert.INSERT_DATAVERSIONUNIDAD(dtoVersionUnidad);

            return Result;
        }

        
    }
}
