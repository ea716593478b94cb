/*
 * Creates a child's credential inside one transaction and records the action in the log.
 * CrearCredencial obtains a new folio from CredencialDao and inserts the credential. When the
 * person type is 2, CrearCredencialResponsable inserts a link to the authorized person under the
 * same CURP and folio. InsertarBitacora then creates a log identifier and inserts the caller's
 * BitacoraDto. The folio and log identifier are kept in fields and returned by the two getters.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpCrearCredencialCmd : AbstractCmd
    {
        private CredencialExtendedDto credencialExtendedDto;
        private BitacoraDto bitacoraDto;

        /// <summary>
        /// Folio produced by CREATE_OIDCLAVE_CREDENCIAL. CrearCredencial sets it and
        /// CrearCredencialResponsable reads it, so CrearCredencial must run first. It stays 0 until
        /// then.
        /// </summary>
        private Int16 sOIDCveCredencial = 0;
        /// <summary>
        /// Empty until InsertarBitacora runs, which happens only after the credential inserts
        /// succeed.
        /// </summary>
        private string sOIDBitacora = "";

        private CredencialDto credencialDto = new CredencialDto();
        private CredencialResponsableDto credencialResponsableDto = new CredencialResponsableDto();

        public ExpCrearCredencialCmd(CredencialExtendedDto dtoCredencialExtended, BitacoraDto dtoBitacora)
        {
            credencialExtendedDto = dtoCredencialExtended;
            bitacoraDto = dtoBitacora;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpCrearCredencialCmd";
        }

        protected override string GetArgumentString()
        {
            return credencialExtendedDto.ToString() + bitacoraDto.ToString();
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
            bool result = false;
            if (CrearCredencial() == true)
            {
                // A failed responsible-person insert stops the log entry and leaves the result
                // false.
                bool bResponsable = true;
                // iCveTipoPersona is converted with Convert.ToInt32 and compared with 2. For any
                // other value, the responsible-person insert is skipped and bResponsable stays
                // true.
                if (Convert.ToInt32(credencialExtendedDto.iCveTipoPersona) == 2)
                {
                    bResponsable = CrearCredencialResponsable();
                }
                // The log entry is written only after the credential inserts succeed. When any
                // step fails, result stays false and a validation error is added.
                if (bResponsable == true && InsertarBitacora() == true)
                {
                    result = true;
                }
            }

            if (result == false)
            {
                AddValidationError("No fue posible crear la Credencial.");
            }
            return result;
        }

        private bool CrearCredencial()
        {
            bool result = false;
            CredencialDao dao = new CredencialDao(sqlConnection, sqlTransaction);

            // Convert.ToInt16 throws OverflowException when the new key exceeds 32767, so a larger
            // folio stops the operation at this point.
            sOIDCveCredencial = Convert.ToInt16(dao.CREATE_OIDCLAVE_CREDENCIAL(credencialExtendedDto));
            credencialDto.StartNullDto();
            credencialDto.sCURPNino = credencialExtendedDto.sCURPNino;
            credencialDto.siFolio = sOIDCveCredencial;
            credencialDto.bPuedeImprimirse = credencialExtendedDto.bPuedeImprimirse;
            credencialDto.iCveEstatus = credencialExtendedDto.iCveEstatus;
            credencialDto.iCveTipoPersona = credencialExtendedDto.iCveTipoPersona;

            
            result = dao.INSERT_CREDENCIAL(credencialDto);                
            return result;
        }

        private bool CrearCredencialResponsable()
        {
            bool result = false;
            CredencialResponsableDao dao = new CredencialResponsableDao(sqlConnection, sqlTransaction);

            credencialResponsableDto.StartNullDto();
            credencialResponsableDto.sCURPNino = credencialExtendedDto.sCURPNino;
            // Uses the folio just created, so the responsible-person row shares the credential's
            // CURP and folio.
            credencialResponsableDto.siFolio = sOIDCveCredencial;
            credencialResponsableDto.sCvePersonaAutorizada = credencialExtendedDto.sCvePersonaAutorizada;

            result = dao.INSERT_CREDENCIAL_RESPONSABLE(credencialResponsableDto);
            return result;
        }

        private bool InsertarBitacora()
        {
            bool resultado = false;

            BitacoraDao dao = new BitacoraDao(sqlConnection, sqlTransaction);
            // The log entry gets a fresh identifier from CREATE_OID. The identifier is written
            // onto the caller's BitacoraDto before the insert, so the caller's object changes too.
            sOIDBitacora = dao.CREATE_OID();
            bitacoraDto.sOIDBitacora = sOIDBitacora;
            resultado = dao.INSERT_BITACORA(bitacoraDto);

            return resultado;
        }

        /// <summary>
        /// Returns 0 before PerformOperation. After a run, it returns the folio obtained in the
        /// first step, even when a later step returned false.
        /// </summary>
        public Int16 GetResultOIDCredencial()
        {
            return sOIDCveCredencial;
        }

        public string GetResultOIDBitacora()
        {
            return sOIDBitacora;
        }

    }
}
