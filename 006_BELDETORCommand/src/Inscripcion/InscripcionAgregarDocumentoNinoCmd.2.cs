using System;
using BELDETOR.Framework.Controller.Cmd;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAgregarDocumentoNinoCmd : AbstractCmd
    {
        //EL siguiente comando permite agregar los documentos del niño(canceladas, credenciales, cartilla de vacunas, acta de nacimiento) mientras se esta en el proceso de la inscripcion,

        // El siguiente comando solo inserta si no existe ya el registro

        private DocumentosNinosDto documentoNinoDto = new DocumentosNinosDto();

        /// <summary>
        /// The command runs in a transaction and inserts a document only when none is recorded yet.
        /// </summary>
        public InscripcionAgregarDocumentoNinoCmd(DocumentosNinosDto dtoDocumentoNino)
        {
            documentoNinoDto = dtoDocumentoNino;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionAgregarDocumentoNinoCmd";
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
            Boolean bSuccess = false;

            DocumentosNinoDao documentosNinoDao;
            String sExiste = "";


            documentosNinoDao = new DocumentosNinoDao(sqlConnection, sqlTransaction);


            //Primero checamos si exite aun los documentos
            sExiste = documentosNinoDao.GET_EXISTE_DOCUMENTO_NINO(documentoNinoDto);
            // Only the exact string "0" leads to an insert. Any other count, including an existing
            // record, returns false with nothing written, so a caller cannot tell a duplicate from
            // a failure.
            if (sExiste.Equals("0"))
            {
                documentosNinoDao.INSERT_DOCUMENTOS_NINO(documentoNinoDto);
                bSuccess = true;
            }

            return bSuccess;

        }
    }
}
