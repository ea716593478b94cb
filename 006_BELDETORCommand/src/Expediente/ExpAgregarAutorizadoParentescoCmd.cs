/*
 * Adds an authorized relative to a child. It takes a new folio from CredencialDao and stamps it on
 * both the credential dto and the credential-responsible dto. It then inserts the
 * child-responsible link, the credential and the credential-responsible row, in that order. Each
 * insert runs only when the one before it returned true, and all three DAOs share the command's
 * connection and transaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Expediente
{
    public class ExpAgregarAutorizadoParentescoCmd : AbstractCmd
    {
        private NinoResponsableDto ninoresponsabledto;

        private CredencialDto credencialdto ;
        private CredencialResponsableDto credencialresponsabledto;

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dtoninoresponsable"></param>
        /// <param name="dto"></param>
        /// <param name="dtocr"></param>
        public ExpAgregarAutorizadoParentescoCmd(NinoResponsableDto dtoninoresponsable, CredencialDto dto, CredencialResponsableDto dtocr)
        {
            ninoresponsabledto = dtoninoresponsable;
            credencialdto = dto;
            credencialresponsabledto = dtocr;
             
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpAgregarAutorizadoParentescoCmd";
        }

        protected override string GetArgumentString()
        {
            // Only the credential dto goes into the argument string; the other two dtos are not
            // included.
            return credencialdto.ToString();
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
            bool resultado = false;
            short folio=0;

            CredencialDao credencialdao = new CredencialDao(sqlConnection, sqlTransaction);

            // The DAO result is narrowed to a short with Convert.ToInt16, which throws
            // OverflowException for values outside -32768 to 32767.
            folio = Convert.ToInt16(credencialdao.CREATE_OIDCLAVE_CREDENCIAL(credencialdto));

            // Both dtos get the same folio before any insert, so the credential row and the
            // credential-responsible row carry matching siFolio values.
            credencialdto.siFolio = folio;
            credencialresponsabledto.siFolio = folio;  
            
            if (InsertNinoResponsable())
            {
                if (InsertCredencial())
                {
                    if (InsertCredencialResponsable())
                        resultado = true;
                }
            }


            return resultado;
        }

        private bool InsertNinoResponsable()
        {
            bool resultado = false;
            NinoResponsableDao objDao = new NinoResponsableDao(sqlConnection, sqlTransaction);

            resultado = objDao.INSERT_NINO_RESPONSABLE(ninoresponsabledto);

            return resultado;
        }

        private bool InsertCredencial()
        {
            bool resultado = false;

            CredencialDao Objdao = new CredencialDao(sqlConnection, sqlTransaction);

            resultado = Objdao.INSERT_CREDENCIAL(credencialdto);

            return resultado;
        }

        private bool InsertCredencialResponsable()
        {
            bool resultado = false;

            CredencialResponsableDao Objdaor = new CredencialResponsableDao(sqlConnection, sqlTransaction);

            // Only person type 2 writes the credential-responsible row. For any other type this
            // returns false, so PerformOperation returns false even though the first two inserts
            // already ran.
            if (credencialdto.iCveTipoPersona == 2)
            {
                resultado = Objdaor.INSERT_CREDENCIAL_RESPONSABLE(credencialresponsabledto);
            }

            return resultado;
        }
    }
}
