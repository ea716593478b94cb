/*
 * Removes one vaccine entry from a vaccination card by handing the caller's CartillaVacunacionDto
 * to CartillaVacunacionDao.DELETE_VACUNA_CARTILLA_VACUNACION, using the inherited connection and
 * transaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;


namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpEliminarVAdicionalCartillaCmd
    /// </summary>
    public class ExpEliminarVAdicionalCartillaCmd : AbstractCmd
    {
        /// <summary>
        /// Identifies the card entry to delete and is passed to the DAO as given.
        /// </summary>
        private CartillaVacunacionDto cartillaVacunacionDto;

        /// <summary>
        /// ExpEliminarVAdicionalCartillaCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpEliminarVAdicionalCartillaCmd(CartillaVacunacionDto dto)
        {
            cartillaVacunacionDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpEliminarVAdicionalCartillaCmd";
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
            bool retorno = true;

            // The DAO receives the inherited sqlTransaction, so the delete runs inside the
            // command's transaction.
            CartillaVacunacionDao cartillaVacunacionDao
               = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

            // The DAO's return value is not read, so success is reported once the call returns,
            // whatever it removed.
            cartillaVacunacionDao
                .DELETE_VACUNA_CARTILLA_VACUNACION(cartillaVacunacionDto);

            return retorno;
        }
    }
}
