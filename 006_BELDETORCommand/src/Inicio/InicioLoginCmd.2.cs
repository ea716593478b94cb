/*
 * Logs in in two steps. It first looks up the identity by login, then uses that identity's
 * sOIDPersona to load the matching person records. Both results are kept in fields and read
 * afterwards through GetByLogin and GetByOIDPersona.
 */
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Inicio
{
  public class InicioLoginCmd : AbstractCmd
  {
    IdentidadDto identidadDto = new IdentidadDto();
    PersonaDto personaDto = new PersonaDto();

    IdentidadDto resultIdentidadDto = new IdentidadDto();
    List<PersonaDto> listPersonaDto = new List<PersonaDto>();

    public InicioLoginCmd(IdentidadDto dto)
    {
      identidadDto = dto;
    }

    #region AbstractCmd Overrides

    protected override string GetName()
    {
      return "InicioLoginCmd";
    }

    protected override string GetArgumentString()
    {
      return identidadDto.ToString();
    }

    protected override Boolean IsTransactional()
    {
      return false;
    }

    protected override Boolean IsValidInput()
    {
      return true;
    }

    protected override Boolean PerformOperation()
    {

      Boolean bRes = false;

      //Valida si el login existe en la base de datos
      if (DatosGetByLogin())
      {
        //Obtener datos de la persona
        if (DatosGetByOIDPersona())
        {
          bRes = true;
        }

      }


      return bRes;
    }


    #endregion

    #region Methods

    Boolean DatosGetByLogin()
    {
      Boolean bRes = false;

      IdentidadDao identidadDao = new IdentidadDao(sqlConnection, sqlTransaction);
      resultIdentidadDto = identidadDao.GET_BY_LOGIN(identidadDto);

      // A null from GET_BY_LOGIN is the only "not found" signal. It also overwrites the default
      // instance, so GetByLogin returns null after a failed login.
      if (resultIdentidadDto != null)
      {
        bRes = true;
      }
      else
      {
        bRes = false;
      }

      return bRes;
    }

    Boolean DatosGetByOIDPersona()
    {
      Boolean bRes = false;

      PersonaDao personaDao = new PersonaDao(sqlConnection, sqlTransaction);
      // Copies the OID into the reusable personaDto, which serves only as the search key.
      personaDto.sOIDPersona = resultIdentidadDto.sOIDPersona;

      listPersonaDto = personaDao.SEARCH_PERSONA_BY_OID(personaDto);
      // This always reports success, so an empty person list still lets the login succeed.
      bRes = true;

      return bRes;
    }

    public IdentidadDto GetByLogin()
    {
      return resultIdentidadDto;
    }

    public List<PersonaDto> GetByOIDPersona()
    {
      return listPersonaDto;
    }

    #endregion

  }
}
