/*
 * Loads a Nino by CURP. Only when its status is VIGENTE_FALTAIMAGEN or VIGENTE_REGISTROCOMPLETO
 * does it go on to fill in the status and sala descriptions, load the credentials for the CURP,
 * format each folio, and flag each credential as printable or not. With one of those statuses it
 * returns true whether or not any credential exists. When no Nino is found it adds a validation
 * error and returns false. Any other status returns false without an error.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using BELDETOR.Common.Enums;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarCredencialesCmd : AbstractCmd
    {
        private NinoDto ninoDto;
        private NinoDto resultNinoDto;
        private NinoExtendedDto resultExtendedNinoDto;
        private List<CredencialExtendedDto> listCredenciales;

        public ExpBuscarCredencialesCmd(NinoDto dto)
        {
          ninoDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarCredencialesCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
          bool resultado = false;

          if (BuscarNinoByCurp())
          {
            // For other statuses resultado stays false and no error is added.
            // resultExtendedNinoDto is already set, so GetResultNino still returns the Nino, but
            // without descriptions.
            if (resultExtendedNinoDto.siCveEstatus == (short)TativeEstatus.VIGENTE_FALTAIMAGEN || resultExtendedNinoDto.siCveEstatus == (short)TativeEstatus.VIGENTE_REGISTROCOMPLETO)
            {
              BuscarDescEstatusByCurp();
              BuscarDescSalaByCurp();
              if (BuscarCredencialesByCurp())
              {
                // PuedeImprimirse walks listCredenciales, so it runs only after
                // BuscarCredencialesByCurp has filled that list with at least one entry.
                PuedeImprimirse();
              }
              resultado = true;
            }
          }
          else
          {
            // This message is raised when no Nino exists for the CURP, not when no credential
            // exists.
            AddValidationError("No existen credenciales para este CURP.");
            resultado = false;
          }
          return resultado;
        }

        private bool BuscarNinoByCurp()
        {
          bool resultado = false;
          NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
          resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
          if (resultNinoDto != null)
          {
            resultExtendedNinoDto = new NinoExtendedDto(resultNinoDto);
            resultado = true;
          }
          else
          {
            resultado = false;
          }
          return resultado;
        }

        private bool BuscarDescEstatusByCurp()
        {
          bool resultado = true;
          NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
          // The description lookups pass the input ninoDto, not the Nino record that was found.
          resultExtendedNinoDto.sDescEstatus = ninoDao.GET_DESCESTATUS_BY_CURP(ninoDto);
          return resultado;
        }

        private bool BuscarDescSalaByCurp()
        {
          bool resultado = true;
          NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
          resultExtendedNinoDto.sDescSala = ninoDao.GET_DESCSALA_BY_CURP(ninoDto);
          return resultado;
        }

        private bool BuscarCredencialesByCurp()
        {
          bool resultado = false;
          CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
          CredencialDto credencialDto = new CredencialDto();
          credencialDto.sCURPNino = this.ninoDto.sCURPNino;
          listCredenciales = credencialDao.SEARCH_PERSONAS_BY_CURP(credencialDto);
          if (listCredenciales.Count > 0)
          {
            foreach (CredencialExtendedDto item in listCredenciales)
            {
              // A negative siFolio becomes an empty sFolio and any other value becomes its decimal
              // text. For example, -1 gives "" and 12 gives "12".
              item.sFolio = item.siFolio < 0 ? "" : item.siFolio.ToString();
            }
            resultado = true;
          }
          else
          {
            resultado = false;
          }
          return resultado;
        }

        private bool PuedeImprimirse() 
        {
          bool resultado = true;
          CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
          CredencialDto cDto;
          foreach (CredencialExtendedDto item in listCredenciales)
          {
            cDto = new CredencialDto();
            cDto.sCURPNino = item.sCURPNino;
            cDto.siFolio = item.siFolio;
            cDto = credencialDao.GET_CREDENCIAL(cDto);
            // Each credential is looked up again by CURP and folio. When that lookup returns null,
            // bPuedeImprimirse is set to false.
            item.bPuedeImprimirse = cDto != null ? cDto.bPuedeImprimirse : false;
          }
          
          return resultado; 
        }

        public NinoExtendedDto GetResultNino()
        {
          return resultExtendedNinoDto;
        }

        public List<CredencialExtendedDto> GetResultCredenciales()
        {
          return listCredenciales;
        }
    }
}
