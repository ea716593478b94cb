using System;
using System.Data.SqlClient;

using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

namespace BELDETOR.Command.Expediente
{
  /// <summary>
  /// Clase    :   ExpCrearCredencialCmd
  /// Hereda   :   AbstractCmd
  /// Proposito:   Comando que permite Crear la credencial
  /// </summary>
  public class ExpCrearCredencialCmd : AbstractCmd
  {

    #region Variables Globales
    private CredencialExtendedDto credencialExtendedDto = null;
    private BitacoraDto bitacoraDto = null;
    /// <summary>
    /// Folio of the new credential. It stays 0 unless CrearCredencial reaches the key creation.
    /// </summary>
    private Int16 sOIDCveCredencial = 0;
    private string sOIDBitacora = "";

    CredencialDto credencialDto = new CredencialDto();
    CredencialResponsableDto credencialResponsableDto = new CredencialResponsableDto();
    #endregion

    #region Constructores
    /// <summary>
    /// Constructor del Comando ExpCrearCredencialCmd
    /// </summary>
    /// <param name="dtoCredencialExtended"> Datos de la credencial</param>
    /// <param name="dtoBitacora"> Datos de la bitácora</param>
    public ExpCrearCredencialCmd(CredencialExtendedDto dtoCredencialExtended, BitacoraDto dtoBitacora)
      : base()
    {
      credencialExtendedDto = dtoCredencialExtended;
      bitacoraDto = dtoBitacora;
      bIsEncrypted = true;
    }
    #endregion

    #region Metodos Abstractos
    /// <summary>
    /// Metodo que regresa el nombre de la clase
    /// </summary>
    protected override string GetName() { return "ExpCrearCredencialCmd"; }

    /// <summary>
    /// Metodo que recupera los argumentos de la clase
    /// </summary>
    protected override string GetArgumentString() { return credencialExtendedDto.ToString() + bitacoraDto.ToString(); }

    /// <summary>
    /// Metodo para indicar si el comando es transaccional para si o para no
    /// </summary>
    protected override bool IsTransactional() { return true; }

    /// <summary>
    /// Metodo para indicar si su operacion es valida
    /// </summary>
    protected override bool IsValidInput()
    {
      return true;
    }

    /// <summary>
    /// Metodo para realizar la operación.
    /// </summary>
    protected override bool PerformOperation()
    {
      bool bReturn = false;

        // Steps run in this order. The credential comes first because its folio is reused by the
        // responsible-person credential, and the log entry comes last. If the credential insert
        // fails, neither later step runs.
        if (CrearCredencial())
        {

          bool bResponsable = true;
          if(credencialExtendedDto.iCveTipoPersona == 2)//Niño es menor
          {
            bResponsable = CrearCredencialResponsable();
          }


          if (bResponsable && InsertarBitacora())
          {
            bReturn = true;
          }
        }


      if (!bReturn)
      {
        // The same message covers a failed credential, responsible-person or log insert.
        AddValidationError("No fue posible crear la Credencial.");
      }

      return bReturn;
    }


    /// <summary>
    /// Metodo que crea la credencial al niño
    /// </summary>
    private bool CrearCredencial()
    {
      bool bReturn = false;

      CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
      // Convert.ToInt16 throws when the generated key does not fit in Int16, whose range is -32768
      // to 32767.
      sOIDCveCredencial = Convert.ToInt16(credencialDao.CREATE_OIDCLAVE_CREDENCIAL(credencialExtendedDto));

      credencialDto.StartNullDto();
      credencialDto.sCURPNino = credencialExtendedDto.sCURPNino;
      // The generated key becomes the folio. It is shared with the responsible-person row created
      // afterwards.
      credencialDto.siFolio = sOIDCveCredencial;
      credencialDto.bPuedeImprimirse = credencialExtendedDto.bPuedeImprimirse;
      credencialDto.iCveEstatus = credencialExtendedDto.iCveEstatus;
      credencialDto.iCveTipoPersona = credencialExtendedDto.iCveTipoPersona;

      bReturn = credencialDao.INSERT_CREDENCIAL(credencialDto);

      return bReturn;
    }

    /// <summary>
    /// Metodo que crea la credencial del responsable si el niño es menor de edad
    /// </summary>
    private bool CrearCredencialResponsable()
    {
      bool bReturn = false;

      CredencialResponsableDao credencialResponsableDao = new CredencialResponsableDao(sqlConnection, sqlTransaction);

      credencialResponsableDto.StartNullDto();
      credencialResponsableDto.sCURPNino = credencialExtendedDto.sCURPNino;
      // Uses the folio set in CrearCredencial, so this must run after it.
      credencialResponsableDto.siFolio = sOIDCveCredencial;
      credencialResponsableDto.sCvePersonaAutorizada = credencialExtendedDto.sCvePersonaAutorizada;

      bReturn = credencialResponsableDao.INSERT_CREDENCIAL_RESPONSABLE(credencialResponsableDto);


      return bReturn;
    }

    /// <summary>
    /// Metodo que inserta la bitacora para actualizar contador
    /// </summary>
    private bool InsertarBitacora()
    {
      bool bReturn = false;
      BitacoraDao bitacoraDAO = new BitacoraDao(sqlConnection, sqlTransaction);

      // A new OID is generated for each log entry and written into the caller's BitacoraDto. The
      // caller's object is therefore changed by this command.
      sOIDBitacora = bitacoraDAO.CREATE_OID();
      bitacoraDto.sOIDBitacora = sOIDBitacora;
      bReturn = bitacoraDAO.INSERT_BITACORA(bitacoraDto);

      return bReturn;
    }

    #endregion

    #region GetResultados
    /// <summary>
    /// Regresa la Oidcredencial
    /// </summary>
    /// <returns>Int16</returns>
    public Int16 GetResultOIDCredencial()
    {
      // Zero if the credential step did not run.
      return sOIDCveCredencial;
    }

    /// <summary>
    /// Regresa la oidbitacora
    /// </summary>
    /// <returns>string</returns>
    public string GetResultOIDBitacora()
    {
      return sOIDBitacora;
    }
    #endregion

  }
}
