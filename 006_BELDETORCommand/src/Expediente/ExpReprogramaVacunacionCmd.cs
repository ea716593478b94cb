/*
 * Reschedules a vaccination entry. It passes the constructor's CartillaVacunacionDto to
 * CartillaVacunacionDao.UPDATE_REPROGRAMA_VACUNA on the command's sqlConnection and
 * sqlTransaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Expediente
{
    public class ExpReprogramaVacunacionCmd : AbstractCmd
    {
        private CartillaVacunacionDto cartillaVacunacionDto;

        public ExpReprogramaVacunacionCmd(CartillaVacunacionDto dto)
        {
            cartillaVacunacionDto = dto;

            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpReprogramaVacunacionCmd";
        }

        protected override string GetArgumentString()
        {
            return (cartillaVacunacionDto.ToString());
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
            bool bRespuesta = false;
            CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

            // A false from the update becomes both the command's false result and a validation
            // error the caller can read.
            if (cartillaVacunacionDao.UPDATE_REPROGRAMA_VACUNA(cartillaVacunacionDto))
            {
                bRespuesta = true;
            }
            else
            {
                AddValidationError("Error al reprogramar la vacuna.");
                bRespuesta = false;
            }

            return bRespuesta;
        }
    }
}
