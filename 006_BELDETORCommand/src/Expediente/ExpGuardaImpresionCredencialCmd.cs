/*
 * Records the printing of a credential in one transaction. It updates the credential, writes a log
 * entry with a freshly created OID, then copies the credential photo onto the person the
 * credential belongs to. The person type on the CredencialDto picks the target. Type 1 looks up
 * the child by CURP and updates the insured record by the child's NSS. Type 2 looks up the
 * authorized person's key and updates that record. Every DAO here shares the inherited connection
 * and transaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpGuardaImpresionCredencialCmd
    /// </summary>
    public class ExpGuardaImpresionCredencialCmd : AbstractCmd
    {
        private CredencialDto credencialDto;
        /// <summary>
        /// Log entry supplied by the caller. PerformOperation writes the new OID into this same
        /// object before inserting it.
        /// </summary>
        private BitacoraDto bitacoraDto;

        /// <summary>
        /// ExpGuardaImpresionCredencialCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        /// <param name="dtoBitacora">Registro de bitácora</param>
        public ExpGuardaImpresionCredencialCmd(CredencialDto dto, BitacoraDto dtoBitacora)
        {
            credencialDto = dto;
            bitacoraDto = dtoBitacora;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            return "ExpGuardaImpresionCredencialCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return credencialDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true; // el objeto solo se delvuelve, nada se valida.
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            bool retorno = true;

            CredencialDao credencialDao
                = new CredencialDao(sqlConnection, sqlTransaction);

            BitacoraDao bitacoraDao
                = new BitacoraDao(sqlConnection, sqlTransaction);

            string sOIDBitacora = "";
            // The credential update and log insert run before any person lookup. They have
            // therefore already executed when a missing child or authorized person makes the
            // method return false.
            credencialDao.UPDATE_CREDENCIAL(credencialDto);
            sOIDBitacora = bitacoraDao.CREATE_OID();
            bitacoraDto.sOIDBitacora = sOIDBitacora;
            bitacoraDao.INSERT_BITACORA(bitacoraDto);

            // Any iCveTipoPersona other than 1 or 2 skips the photo copy, and the method returns
            // true.
            switch (credencialDto.iCveTipoPersona)
            {
                case 1: // asegurado
                    AseguradoDto aseguradoDto = new AseguradoDto();
                    NinoDto ninoDto = new NinoDto();
                    NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
                    AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

                    ninoDto.sCURPNino = credencialDto.sCURPNino;
                    // ninoDto is replaced by the DAO result, so the null check below tests whether
                    // a child with that CURP exists.
                    ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

                    if (ninoDto != null)
                    {
                        aseguradoDto.StartNullDto();
                        // The insured record is targeted by the NSS taken from the child, not from
                        // the credential.
                        aseguradoDto.sNSS = ninoDto.sNSS;
                        aseguradoDto.btFoto = credencialDto.btFoto;
                        aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                    }
                    else
                        retorno = false;

                    break;

                case 2: // persona autorizada
                    PersonaAutorizadaDto personaAutorizadaDto = new PersonaAutorizadaDto();
                    PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);

                    CredencialExtendedDto credencialExtendedDto = new CredencialExtendedDto();
                    // The authorized person's key is not on the credential DTO, so it is looked up
                    // from the credential and then used to target the photo update.
                    credencialExtendedDto = credencialDao.GET_CLAVE_PERSONA_AUTORIZADA(credencialDto);

                    if (credencialExtendedDto != null)
                    {
                        personaAutorizadaDto.StartNullDto();

                        personaAutorizadaDto.sCvePersonaAutorizada = credencialExtendedDto.sCvePersonaAutorizada;
                        personaAutorizadaDto.btFoto = credencialDto.btFoto;
                        personaAutorizadaDao.UPDATE_PERSONA_AUTORIZADA(personaAutorizadaDto);
                    }
                    else
                        retorno = false;

                    break;
            }

            return retorno;
        }

    }
}
