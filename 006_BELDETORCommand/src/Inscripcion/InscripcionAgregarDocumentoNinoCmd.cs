/*
 * Inserts a child's document record inside a transaction, but only when GET_EXISTE_DOCUMENTO_NINO
 * reports "0" for that document; the command reports success only when it actually inserted.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using Microsoft.VisualBasic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAgregarDocumentoNinoCmd : AbstractCmd
    {
        private DocumentosNinosDto documentoNinoDto = new DocumentosNinosDto();
        public InscripcionAgregarDocumentoNinoCmd(DocumentosNinosDto dtoDocumentoNino)
        {
            this.documentoNinoDto = dtoDocumentoNino;
            this.bIsEncrypted = true;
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
            Boolean continueNext = false;
            DocumentosNinoDao documentoNinoNegocio;            
            String strExiste = "";            
            //Se crea el objeto tipo Dao            
            documentoNinoNegocio = new DocumentosNinoDao(sqlConnection, sqlTransaction);
            strExiste = documentoNinoNegocio.GET_EXISTE_DOCUMENTO_NINO(documentoNinoDto);
            // Any other string, including a count above zero, leaves the table untouched and
            // returns false; a null result throws NullReferenceException here.
            if (strExiste.Equals("0"))
            {
                documentoNinoNegocio.INSERT_DOCUMENTOS_NINO(documentoNinoDto);
                continueNext = true;
            }            
            return continueNext;
        }
    }
}
