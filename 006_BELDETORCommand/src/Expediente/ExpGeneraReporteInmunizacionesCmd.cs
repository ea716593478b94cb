/*
 * Produces an immunization report for one child together with the child's vaccination scheme
 * number. PerformOperation first calls EsquemaVacunacion, which copies the child's CURP from the
 * request and asks EsquemaVacunacionDao for an integer scheme. It then calls GeneraReporte, which
 * passes the whole request to CartillaVacunacionDao for the report rows. Both helpers report
 * success once their DAO call returns, and the results are read through GetResult and
 * GetResultEsquemaVacunacion.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpGeneraReporteInmunizacionesCmd
    /// </summary>
    public class ExpGeneraReporteInmunizacionesCmd : AbstractCmd
    {
        private CartillaVacunacionExtendedDto cartillavacunacionExtendedDto;
        /// <summary>
        /// Null until GeneraReporte runs, so GetResult returns null if PerformOperation was not
        /// called.
        /// </summary>
        private List<CartillaVacunacionExtendedDto> resultCartillaVacunacionExtendedDto;
        /// <summary>
        /// Defaults to 0 until EsquemaVacunacion stores the DAO's value.
        /// </summary>
        private int iEsquemaVacunacion;
        /// <summary>
        /// Copy of the request's sCURPNino, used as the key for the scheme lookup.
        /// </summary>
        private string sCURPMenor;

        /// <summary>
        /// ExpGeneraReporteInmunizacionesCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpGeneraReporteInmunizacionesCmd(CartillaVacunacionExtendedDto dto)
        {
            cartillavacunacionExtendedDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpGeneraReporteInmunizacionesCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return cartillavacunacionExtendedDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true; 
        }

        private bool GeneraReporte()
        {
            bool retorno = false;

            CartillaVacunacionDao cartillavacunacionDao
                = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

            resultCartillaVacunacionExtendedDto = cartillavacunacionDao
                .SEARCH_NEW_REPORTE_INMUNIZACIONES(cartillavacunacionExtendedDto);
            // Set whatever the row count, so an empty report still counts as success.
            retorno = true;

            return retorno;
        }

        private bool EsquemaVacunacion()
        {
            bool retorno = false;

            EsquemaVacunacionDao esquemavacunacionDao = new EsquemaVacunacionDao(
                sqlConnection, sqlTransaction);

            sCURPMenor = cartillavacunacionExtendedDto.sCURPNino;

            iEsquemaVacunacion = esquemavacunacionDao.GET_ESQUEMA_VACUNACION(sCURPMenor);
            retorno = true;

            return retorno;
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool retorno = false;
            // The scheme is fetched before the report rows, and the report runs only if the scheme
            // step reports true.
            if (EsquemaVacunacion())
            {
                if (GeneraReporte())
                {
                    retorno = true;
                }
            }

            if (!retorno)
            {
                // A shared generic message that does not say which step failed.
                AddValidationError("El usuario tiene problemas con su ID.");
            }

            return retorno;
        }

        /// <summary>
        ///  GetResult
        /// </summary>
        /// <returns>Obtiene el resultado</returns>
        public List<CartillaVacunacionExtendedDto> GetResult()
        {
            return resultCartillaVacunacionExtendedDto;
        }

        /// <summary>
        ///  GetResultEsquemaVacunacion
        /// </summary>
        /// <returns>Obtiene el resultado</returns>
        public int GetResultEsquemaVacunacion()
        {
            return iEsquemaVacunacion;
        }
    }
}
