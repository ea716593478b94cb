/*
 * Deletes a child's document records through DocumentosNinoDao, using the caller's DTO as the key,
 * inside a command flagged as transactional. The DAO's result is not checked.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;


namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionEliminarDocumentoNinoCmd: AbstractCmd
    {
        private DocumentosNinosDto documentoNinoDto = new DocumentosNinosDto();
        public InscripcionEliminarDocumentoNinoCmd(DocumentosNinosDto dtoDocumentoNino)
        {
            this.documentoNinoDto = dtoDocumentoNino;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionEliminarDocumentoNinoCmd";
        }

        protected override string GetArgumentString()
        {
            return this.documentoNinoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Always returns true, whatever DELETE_DOCUMENTOS_NINO reports.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool correcto = true;
            DocumentosNinoDao documentosNinoDao = new DocumentosNinoDao(this.sqlConnection, this.sqlTransaction);
            documentosNinoDao.DELETE_DOCUMENTOS_NINO(documentoNinoDto);

            return correcto;
        }

    }
}
