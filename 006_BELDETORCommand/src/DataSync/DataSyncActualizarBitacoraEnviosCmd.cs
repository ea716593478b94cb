/*
 * Command that records the sent state of a log entry. PerformOperation builds a BitacoraEnviosDao
 * on the connection and transaction inherited from AbstractCmd. It passes the extended DTO given
 * at construction to UPDATE_DOCUMENTO_ENVIADO and returns that call's result as its own. It
 * reports itself as transactional.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncActualizarBitacoraEnviosCmd : AbstractCmd
    {
        private BitacoraEnvioExtendedDto bitacaraEnviosExtendedDto;
        

        public DataSyncActualizarBitacoraEnviosCmd(BitacoraEnvioExtendedDto dto)
        {
            bitacaraEnviosExtendedDto = dto;
        }

        protected override string GetName()
        {
            return "DataSyncActualizarBitacoraEnviosCmd";
        }

        protected override string GetArgumentString()
        {
            return bitacaraEnviosExtendedDto.ToString();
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
  
            BELDETOR.Dao.BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);

            // The DAO's boolean is returned unchanged, and IsValidInput accepts every input, so
            // nothing is checked before the update.
            resultado = bitacoraEnviosDao.UPDATE_DOCUMENTO_ENVIADO(bitacaraEnviosExtendedDto);
            
            return resultado;
        }
    }
}
