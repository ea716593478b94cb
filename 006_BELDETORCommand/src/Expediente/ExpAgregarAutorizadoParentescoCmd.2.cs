/*
 * Adds a responsible person for a child together with a credential. It first gets a folio from
 * CredencialDao and stamps it on both the credential and the credential-responsible DTOs. It then
 * runs three inserts in order (child-responsible, credential, credential-responsible) and stops at
 * the first one that fails. The folio has to be set before the inserts because both credential
 * rows carry it.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Expediente
{
  public class ExpAgregarAutorizadoParentescoCmd : AbstractCmd
  {
    NinoResponsableDto ninoresponsabledto;
    CredencialDto credencialdto;
    CredencialResponsableDto credencialresponsabledto;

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
    protected override String GetArgumentString()
    {
     return credencialdto.ToString();
    }
    protected override Boolean IsTransactional()
    {
      return true;
    }
    protected override Boolean IsValidInput()
    {
      return true;
    }
    protected override Boolean PerformOperation()
    {
      Boolean bRes = false;
      short folio = 0;
      CredencialDao credencialdao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
      // Convert.ToInt16 throws OverflowException if the DAO's value is outside -32768..32767.
      folio = Convert.ToInt16(credencialdao.CREATE_OIDCLAVE_CREDENCIAL(credencialdto));
      credencialdto.siFolio = folio;
      credencialresponsabledto.siFolio = folio;

      // The nested ifs make the steps short-circuit: a failed insert skips the later ones and
      // leaves bRes false.
      if (InsertNinoResponsable())
      {
        if (InsertCredencial())
        {
          if (InsertCredencialResponsable())
          {
            bRes = true;
          }
        }
      }
      return bRes;
    }
    Boolean InsertNinoResponsable()
    {
      Boolean bRes = false;
      NinoResponsableDao ninoresponsabledao = new NinoResponsableDao(this.sqlConnection, this.sqlTransaction);
      bRes = ninoresponsabledao.INSERT_NINO_RESPONSABLE(ninoresponsabledto);
      return bRes;
    }

    Boolean InsertCredencial()
    {
      Boolean bRes = false;
      short folio = 0;
      CredencialDao credencialdao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
      bRes = credencialdao.INSERT_CREDENCIAL(credencialdto);
 
      return bRes;
    }

    Boolean InsertCredencialResponsable()
    {
      Boolean bRes = false;
      short folio = 0;
      CredencialResponsableDao credencialresponsabledao = new CredencialResponsableDao(this.sqlConnection, this.sqlTransaction);
      CredencialDao credencialdao = new CredencialDao(this.sqlConnection, this.sqlTransaction);

      // The credential-responsible row is written only when iCveTipoPersona is 2. For any other
      // value bRes stays false, so PerformOperation returns false after the first two inserts.
      if (this.credencialdto.iCveTipoPersona == 2)
      {
        bRes = credencialresponsabledao.INSERT_CREDENCIAL_RESPONSABLE(credencialresponsabledto);
      }

      return bRes;
    }

  }
}
