/*
 * Retires a vaccine from a vaccination card through
 * CartillaVacunacionDao.UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION and checks the DAO's boolean. A
 * false result becomes both a validation message and a false return, so the caller gets a reason
 * as well as the failure.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpEliminarVacunaCartillaCmd
    /// </summary>
    public class ExpEliminarVacunaCartillaCmd : AbstractCmd
    {
        private CartillaVacunacionDto cartillaVacunacionDto;

        /// <summary>
        /// ExpEliminarVacunaCartillaCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpEliminarVacunaCartillaCmd(CartillaVacunacionDto dto)
        {
            cartillaVacunacionDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpEliminarVacunaCartillaCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return cartillaVacunacionDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true; // el objeto solo se delvuelve, nada se valida.
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool retorno = false;
            
            // The DAO shares the inherited connection and transaction, so the update belongs to
            // the command's transaction.
            CartillaVacunacionDao cartillaVacunacionDao
                = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

            // A false from the DAO is the only failure path: it adds the message and returns
            // false, while true passes straight through.
            if (cartillaVacunacionDao
                .UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION(cartillaVacunacionDto))
            {
                retorno = true;
            }
            else
            {
                AddValidationError("No fue posible eliminar la vacuna.");
                retorno= false;
            }

            return retorno;
        }
    }
}
