/*
 * Adds a height and weight measurement for a child and refuses a second measurement on the same
 * date. PerformOperation first asks NinoTallaPesoDao for an existing measurement matching the
 * request, and inserts only when none comes back.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpInsertarNinoTallaPesoCmd
    /// </summary>
    public class ExpInsertarNinoTallaPesoCmd : AbstractCmd
    {
        private NinoTallaPesoDto ninoTallaPesoDto;

        /// <summary>
        /// ExpInsertarNinoTallaPesoCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpInsertarNinoTallaPesoCmd(NinoTallaPesoDto dto)
        {
            ninoTallaPesoDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpInsertarNinoTallaPesoCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return ninoTallaPesoDto.ToString();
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
            bool retorno = true;

            NinoTallaPesoDao ninoTallaPesoDao
                = new NinoTallaPesoDao(sqlConnection, sqlTransaction);

            // This new object is discarded when the DAO result is assigned, so only the null check
            // on that result matters.
            NinoTallaPesoDto resultValidacion = new NinoTallaPesoDto();

            resultValidacion = ninoTallaPesoDao.GET_FECHA_MEDICION(ninoTallaPesoDto);

            // A non-null result means a measurement already exists for that date. The command adds
            // the message and returns false without inserting.
            if (resultValidacion != null)
            {
                AddValidationError("Ya existe una medición de peso y talla para el día seleccionado, seleccione otra fecha o modifique la medición existente.");
                retorno = false;
            }
            else
                ninoTallaPesoDao.INSERT_NINO_TALLA_PESO(ninoTallaPesoDto);

            // The insert's result is not read, so the method returns true once the insert
            // completes.
            return retorno;
        }
    }
}
