/*
 * Updates a child's height-and-weight record. It passes the constructor's NinoTallaPesoDto to
 * NinoTallaPesoDao.UPDATE_NINO_TALLA_PESO.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Expediente
{
    public class ExpActualizarNinoTallaPesoCmd : AbstractCmd
    {
        private NinoTallaPesoDto ninoTallaPesoDto;

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dto"></param>
        public ExpActualizarNinoTallaPesoCmd(NinoTallaPesoDto dto)
        {
            ninoTallaPesoDto = dto;

            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpActualizarNinoTallaPesoCmd";
        }

        protected override string GetArgumentString()
        {
            return (ninoTallaPesoDto.ToString());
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
            bool bRespuesta = true;
            // The DAO is built on the command's sqlConnection and sqlTransaction fields, the same
            // pair every command here hands to its DAOs.
            NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);

            ninoTallaPesoDao.UPDATE_NINO_TALLA_PESO(ninoTallaPesoDto);

            return bRespuesta;
        }
    }
}
