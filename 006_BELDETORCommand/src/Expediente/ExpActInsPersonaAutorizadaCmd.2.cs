/*
 * Saves an authorized person, choosing between insert and update by whether the incoming record
 * already carries a key in sCvePersonaAutorizada. With a key, the stored record is read first so
 * its CURP can be compared with the incoming one. A changed CURP must not be registered already,
 * and after the person row is updated the fingerprint record's CURP is moved from the old value to
 * the new one. Without a key, the same duplicate check guards an insert under a newly computed
 * key. Every DAO here is built on the command's shared sqlConnection and sqlTransaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dto;
using BELDETOR.Dto.HuellaDigital;
using System;

namespace BELDETOR.Command.Expediente
{
  public class ExpActInsPersonaAutorizadaCmd : AbstractCmd
  {
    PersonaAutorizadaDto personaAutorizadaDto;

    PersonaAutorizadaDto personaAutorizadaResultDto;
    /// <summary>
    /// Holds the CURP pair for the fingerprint update: sCURP gets the incoming value and
    /// sCURPDigitalH the stored one. Only the keyed path in PerformOperation fills it, so
    /// ActualizarDigitalHuella must not run before that.
    /// </summary>
    HDDigitalHuellaExtendedDto DigitalHuellaDto = new HDDigitalHuellaExtendedDto();

    public ExpActInsPersonaAutorizadaCmd(PersonaAutorizadaDto dto)
    {
      personaAutorizadaDto = dto;
      bIsEncrypted = true;
    }

    #region AbstractCmd Overrides

    protected override string GetName()
    {
      return "ExpActInsPersonaAutorizadaCmd";
    }

    protected override String GetArgumentString()
    {
      return personaAutorizadaDto.ToString();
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

      PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(this.sqlConnection, this.sqlTransaction);

      if (!String.IsNullOrEmpty(personaAutorizadaDto.sCvePersonaAutorizada))
      {
        personaAutorizadaResultDto = personaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(personaAutorizadaDto);
        DigitalHuellaDto.sCURP = personaAutorizadaDto.sCURP;
        DigitalHuellaDto.sCURPDigitalH = personaAutorizadaResultDto.sCURP;
        // CURP changed, e.g. stored "A" and incoming "B": B must not already be registered, then
        // the person row is updated, and only if that succeeds is the fingerprint CURP moved from
        // A to B. Any failed step leaves bRes false.
        if (!(personaAutorizadaDto.sCURP == personaAutorizadaResultDto.sCURP))
        {
          if (ExistePersonaAutorizada())
          {
            AddValidationError("El curp ya se encuentra registrado.");
            return false;
          }
          if (ActualizarPersonaAutotizada())
          {
            bRes = ActualizarDigitalHuella();
          }

        }
        else
        {
          // An unchanged CURP skips both the duplicate check and the fingerprint update.
          bRes = ActualizarPersonaAutotizada();
        }

      }
      else
      {
        if (ExistePersonaAutorizada())
        {
          AddValidationError("El curp ya se encuentra registrado.");
          return false;
        }

        // InsertarPersonaAutotizada assigns the key itself, so the missing key needs no other
        // handling here.
        bRes = InsertarPersonaAutotizada();
      }
      return bRes;
    }

    #endregion //AbstractCmd Overrides


    #region Methods

    private Boolean ExistePersonaAutorizada()
    {
      Boolean bRes = false;
      PersonaAutorizadaDao perAutDao = new PersonaAutorizadaDao(this.sqlConnection, this.sqlTransaction);

      // Any count above zero counts as a duplicate. PerformOperation then adds the "curp ya se
      // encuentra registrado" error and returns before any write.
      if (perAutDao.COUNT_EXISTS_PERSONA_AUTORIZADA(personaAutorizadaDto) > 0)
      {
        bRes = true;
      }
      else
      {
        bRes = false;
      }

      return bRes;
    }

    private Boolean ActualizarPersonaAutotizada()
    {
      Boolean bRes = false;

      PersonaAutorizadaDao perAutDao = new PersonaAutorizadaDao(this.sqlConnection, this.sqlTransaction);
      if (perAutDao.UPDATE_PERSONA_AUTORIZADA(personaAutorizadaDto))
      {
        bRes = true;
      }
      else
      {
        AddValidationError("Ocurrió un error al intertar modificar el registro.");
        bRes = false;
      }


      return bRes;
    }

    private Boolean ActualizarDigitalHuella()
    {
      Boolean bRes = false;

      HuellaDigitalDao huellaDao = new HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
      if (huellaDao.UPDATE_HUELLA_DIGITAL_CURP(DigitalHuellaDto))
      {
        bRes = true;
      }
      else
      {
        AddValidationError("Ocurrió un error al intertar modificar el registro.");
        bRes = false;
      }


      return bRes;
    }


    private Boolean InsertarPersonaAutotizada()
    {
      Boolean bRes = false;

      PersonaAutorizadaDao perAutDao = new PersonaAutorizadaDao(this.sqlConnection, this.sqlTransaction);
     

      // The key is the DAO's value plus one, written back into the incoming DTO so the insert and
      // the caller both see it; e.g. 41 yields "42".
      personaAutorizadaDto.sCvePersonaAutorizada = (perAutDao.CREATE_OIDCLAVE_PERSONA_AUTORIZADA() + 1).ToString();

      if (perAutDao.INSERT_PERSONA_AUTORIZADA(personaAutorizadaDto))
      {
        bRes = true;
      }
      else
      {
        AddValidationError("Ocurrió un error al intertar guardar el registro.");
        bRes = false;
      }


      return bRes;
    }

    #endregion
  }
}
