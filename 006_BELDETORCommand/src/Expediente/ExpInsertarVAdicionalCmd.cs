/*
 * Registers an additional vaccine on a child's vaccination card, optionally creating a new dose
 * first. The bNuevaDosis flag decides whether DosisDao inserts the DosisDto before
 * CartillaVacunacionDao creates the card entry. Both DAOs share the inherited connection and
 * transaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;


namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpInsertarVAdicionalCmd
    /// </summary>
    public class ExpInsertarVAdicionalCmd : AbstractCmd
    {
        private DosisDto dosisDto;
        private CartillaVacunacionDto cartillaVacunacionDto;
        /// <summary>
        /// True means a dose record must be inserted before the card entry.
        /// </summary>
        private bool bNuevaDosis;

        /// <summary>
        /// ExpInsertarVAdicionalCmd
        /// </summary>
        /// <param name="dosisDto">Dosis a registrar</param>
        /// <param name="cartillaVacunacionDto">Vacuna de la cartilla</param>
        /// <param name="nuevaDosis">Indica si se crea una nueva dosis</param>
        public ExpInsertarVAdicionalCmd(DosisDto dosisDto, CartillaVacunacionDto cartillaVacunacionDto, bool nuevaDosis)
        {
            this.dosisDto = dosisDto;
            this.cartillaVacunacionDto = cartillaVacunacionDto;
            this.bNuevaDosis = nuevaDosis;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpInsertarVAdicionalCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            // Concatenates all three inputs with no separator.
            return dosisDto.ToString()+cartillaVacunacionDto.ToString()+bNuevaDosis.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool retorno = false;

            // Trace: with bNuevaDosis false, the card entry is created directly. With true and
            // CreadDosis succeeding, the card entry is created next. With true and CreadDosis
            // failing, retorno stays false, the card step is skipped and the error below is added.
            if (bNuevaDosis)
            {
                retorno = CreadDosis();
            }

            if (!bNuevaDosis || retorno)
            {
                retorno = CrearVacunaCartilla();
            }

            if (!retorno)
            {
                // Added when any step reports false, telling the caller nothing was recorded
                // on the card.
                AddValidationError("No se pudo crear la dosis en la cartilla de vacunación del niño seleccionado.");
            }

            return retorno;
        }

        private bool CreadDosis()
        {
            bool retorno = false;

            DosisDao dosisDao = new DosisDao(sqlConnection, sqlTransaction);

            // Passes the DAO's boolean through, and CrearVacunaCartilla follows the same pattern.
            if (dosisDao.INSERT_DOSIS(dosisDto))
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }
            return retorno;
        }

        private bool CrearVacunaCartilla()
        {
            bool retorno = false;

            CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(
                sqlConnection, sqlTransaction);

            if (cartillaVacunacionDao.CREATE_VACUNA_CARTILLA_VACUNACION(cartillaVacunacionDto))
            {
                retorno = true;
            }
            else
            {
                retorno = false;
            }
            return retorno;
        }
    }

}
