/*
 * Saves changes to a vaccination card entry by passing the caller's CartillaVacunacionDto to
 * UPDATE_CARTILLA_VACUNACION, and reports the DAO's boolean as the command result.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;


namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpGuardarCartillaCmd
    /// </summary>
    public class ExpGuardarCartillaCmd : AbstractCmd
    {
        private CartillaVacunacionDto cartillaVacunacionDto;

        /// <summary>
        /// ExpGuardarCartillaCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpGuardarCartillaCmd(CartillaVacunacionDto dto)
        {
            cartillaVacunacionDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpGuardarCartillaCmd";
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
            
            // The DAO receives the inherited sqlTransaction, so the update runs inside the
            // command's transaction.
            CartillaVacunacionDao cartillaVacunacionDao
                = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

            // A false from the DAO adds a validation message as well as returning false, so the
            // caller gets a reason. True returns with no message.
            if (cartillaVacunacionDao
                .UPDATE_CARTILLA_VACUNACION(cartillaVacunacionDto))
            {
                retorno = true;
            }
            else
            {
                AddValidationError("No fue posible guardar los cambios de la cartilla de vacunación.");
                retorno = false;
            }

            return retorno;
        }
    }
}
