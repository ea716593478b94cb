/*
 * Transactional command that saves a room's capacity as an upsert. It reads the current capacity
 * for the room described by the given DTO, then either inserts or updates using that same DTO.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncInsertarCapacidadSalaCmd : AbstractCmd
    {
        private SalaDto salaDto;

        public DataSyncInsertarCapacidadSalaCmd(SalaDto dto)
        {
            salaDto = dto;
        }

        protected override string GetName()
        {
            return "DataSyncInsertarCapacidadSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return salaDto.ToString();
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
            bool resultado = false;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            SalaDto sala = new SalaDto();
            sala = salaDao.GET_CAPACIDAD_POR_SALA(salaDto);
            // When the read returns null the insert runs, and otherwise the update runs. Both DAO
            // calls use the same connection and transaction fields, so the read and the write
            // happen together.
            if (sala == null)
            {
                resultado = salaDao.INSERT_CAPACIDAD_SALA(salaDto);
            }
            else
            {
                resultado = salaDao.UPDATE_CAPACIDAD_SALA(salaDto);
            }

            return resultado;
        }
    }
}
