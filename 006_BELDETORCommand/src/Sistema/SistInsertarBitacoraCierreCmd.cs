using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Sistema
{
    /// <summary>
    /// Writes one closing log row exactly as the caller supplies it, including its status, within
    /// the command's transaction.
    /// </summary>
    public class SistInsertarBitacoraCierreCmd : AbstractCmd
    {
        private BitacoraCierreDto bitacoraCierreDto;

        public SistInsertarBitacoraCierreCmd(BitacoraCierreDto dto)
        {
            bitacoraCierreDto = dto;
        }

        //Obtenemos el nombre del comando para fines de logueo y trazabilidad
        protected override string GetName()
        {
            return "SistInsertarBitacoraCierreCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            // The constructor DTO must not be null.
            return bitacoraCierreDto.ToString();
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

            BitacoraCierreDao bitacoraDao = new BitacoraCierreDao(sqlConnection, sqlTransaction);
            BitacoraCierreDto bitacoraDto = new BitacoraCierreDto();
            // The caller's DTO is passed through unchanged. No field is defaulted here.
            bres = bitacoraDao.INSERT_BITACORA_CIERRE_MES(bitacoraCierreDto);

            return bres;
        }
    }
}
