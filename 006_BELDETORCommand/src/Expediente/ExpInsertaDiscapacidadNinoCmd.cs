/*
 * Inserts one disability record for a child and returns whatever INSERT_DISCAPACIDAD_NINO reports.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpInsertaDiscapacidadNinoCmd
    /// </summary>
    public class ExpInsertaDiscapacidadNinoCmd : AbstractCmd
    {
        /// <summary>
        /// The initializer's empty DTO is replaced by the constructor argument, so the DAO always
        /// receives the caller's object.
        /// </summary>
        private DiscapacidadesNinoDto discapacidadesninoDto = new DiscapacidadesNinoDto();
              
        /// <inheritdoc />
        public ExpInsertaDiscapacidadNinoCmd(DiscapacidadesNinoDto dtoDiscapacidadesNino)
        {
            discapacidadesninoDto = dtoDiscapacidadesNino;
            bIsEncrypted = true;
        }

         /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpInsertaDiscapacidadNinoCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return discapacidadesninoDto.ToString();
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

            DiscapacidadNinoDao discapacidadNinoDao
                = new DiscapacidadNinoDao(sqlConnection, sqlTransaction);

            // A false insert is returned as is, with no validation message, so the caller gets no
            // reason text.
            retorno = discapacidadNinoDao.INSERT_DISCAPACIDAD_NINO(discapacidadesninoDto);

            return retorno;
        }
    }
}
