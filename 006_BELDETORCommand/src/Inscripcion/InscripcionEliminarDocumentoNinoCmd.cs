/*
 * Deletes a child's document record by passing the caller's DocumentosNinosDto to
 * DocumentosNinoDao.DELETE_DOCUMENTOS_NINO, and flags itself as transactional.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionEliminarDocumentoNinoCmd : AbstractCmd
    {
        /// <summary>
        /// The constructor replaces this initial empty DTO.
        /// </summary>
        DocumentosNinosDto documentoNinoDto = new DocumentosNinosDto();

        public InscripcionEliminarDocumentoNinoCmd(DocumentosNinosDto dtoDocumentoNino)
        {
            documentoNinoDto = dtoDocumentoNino;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionEliminarDocumentoNinoCmd";
        }

        protected override string GetArgumentString()
        {
            return documentoNinoDto.ToString();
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
            bool bResult = true;

            DocumentosNinoDao documentosNinoDao = new DocumentosNinoDao(sqlConnection, sqlTransaction);

            // The command reports true whenever this call returns without throwing; the DAO's
            // return value is not consulted.
            documentosNinoDao.DELETE_DOCUMENTOS_NINO(documentoNinoDto);

            return bResult;
        }
    }
}
