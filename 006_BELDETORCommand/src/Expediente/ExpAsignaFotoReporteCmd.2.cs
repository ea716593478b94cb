/*
 * Looks up the record behind a vaccination card for one of three person kinds, chosen by the exact
 * value of sTipoPersona, and keeps what it finds in fields that the three getters return. For
 * "Nino" it loads the Nino by CURP. For "Asegurado" it loads the Nino by CURP and then the
 * Asegurado by that Nino's sNSS. For "Autorizado" it searches credentials by CURP, keeps those of
 * type AUTORIZADO, and copies each matching PersonaAutorizada photo onto its credential.
 * PerformOperation reports whether the chosen lookup found something.
 */
using System.Collections.Generic;
using BELDETOR.Common.Enums;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Common;
using BELDETOR.Framework.Cryptography;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Expediente
{
    public class ExpAsignaFotoReporteCmd : AbstractCmd
    {
        private AsistenciaExtendedDto asistenciaExtendedDto;
        private CartillaVacunacionExtendedDto cartillaVacunacionExtDto;
        private NinoDto resultNino;
        private AseguradoDto resultAsegurado;

        private List<CredencialExtendedDto> listCredenciales;
        /// <summary>
        /// Starts as an empty list, so GetResultAutorizado returns an empty list rather than null
        /// when the "Autorizado" branch did not run or kept no credential.
        /// </summary>
        private List<CredencialExtendedDto> listResultCredenciales = new List<CredencialExtendedDto>();

        public ExpAsignaFotoReporteCmd(CartillaVacunacionExtendedDto dto)
        {
          cartillaVacunacionExtDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpAsignaFotoReporteCmd";
        }

        protected override string GetArgumentString()
        {
            return cartillaVacunacionExtDto.ToString();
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
          resultado = ObtenerFotoCredencial();
          return resultado;
        }

        private bool ObtenerFotoCredencial()
        {
          bool resultado = false;
          // The match is an exact, case-sensitive string comparison. Any other value, including
          // null, hits no case, so resultado stays false and no result field is set.
          switch (cartillaVacunacionExtDto.sTipoPersona)
          {
            case "Nino":
              NinoDao nDao = new NinoDao(sqlConnection, sqlTransaction);
              NinoDto nDto = new NinoDto();
              nDto.sCURPNino = cartillaVacunacionExtDto.sCURPNino;
              resultNino = nDao.GET_NINO_BY_CURP(nDto);
              if (resultNino != null)
              {
                resultado = true;
              }
              else
              {
                resultado = false;
              }
              break;
            case "Asegurado":
              NinoDao nAseDao = new NinoDao(sqlConnection, sqlTransaction);
              NinoDto nAseDto = new NinoDto();
              nAseDto.sCURPNino = cartillaVacunacionExtDto.sCURPNino;
              // The Asegurado is reached only through the Nino's sNSS. If no Nino is found,
              // resultAsegurado stays null and the result is false.
              resultNino = nAseDao.GET_NINO_BY_CURP(nAseDto);

              if (resultNino != null)
              {
                AseguradoDao aDao = new AseguradoDao(sqlConnection, sqlTransaction);
                AseguradoDto aDto = new AseguradoDto();
                aDto.sNSS = resultNino.sNSS;
                resultAsegurado = aDao.GET_ASEGURADO_BY_NSS(aDto);
                if (resultAsegurado != null)
                {
                  resultado = true;
                }
                else
                {
                  resultado = false;
                }
              }
              else
              {
                resultado = false;
              }

              break;
            case "Autorizado":
              CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
              CredencialDto credencialDto = new CredencialDto();
              credencialDto.sCURPNino = cartillaVacunacionExtDto.sCURPNino;
              listCredenciales = credencialDao.SEARCH_PERSONAS_BY_CURP(credencialDto);
              // True is returned whenever any credential exists for the CURP. This holds even if
              // none has type AUTORIZADO, in which case listResultCredenciales stays empty.
              if (listCredenciales.Count > 0)
              {
                foreach (CredencialExtendedDto credencial in listCredenciales)
                {
                  // Only credentials whose iCveTipoPersona equals the AUTORIZADO enum value, cast
                  // to short, go into the result list. Other person types found for the same CURP
                  // are dropped.
                  if (credencial.iCveTipoPersona == (short)TativeCveTipoPersona.AUTORIZADO)
                    listResultCredenciales.Add(credencial);
                }

                foreach (CredencialExtendedDto credencial in listResultCredenciales)
                {
                  PersonaAutorizadaDao paDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
                  PersonaAutorizadaDto paDto = new PersonaAutorizadaDto();
                  paDto.sCvePersonaAutorizada = credencial.sCvePersonaAutorizada;
                  paDto = paDao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(paDto);

                  // A credential whose PersonaAutorizada is not found keeps whatever btFoto it
                  // already had.
                  if (paDto != null)
                  {
                    credencial.btFoto = paDto.btFoto;
                  }
                }

                resultado = true;
              }
              else
              {
                resultado = false;
              }
              break;
          }

          return resultado;
        }
        
        /// <summary>
        /// The getters return what the last PerformOperation stored, so they return null before it
        /// runs or when the chosen branch did not set them.
        /// </summary>
        public NinoDto GetResultNino() 
        {
          return resultNino;
        }
        public AseguradoDto GetResultAsegurado()
        {
          return resultAsegurado;
        }
        public List<CredencialExtendedDto> GetResultAutorizado()
        {
          return listResultCredenciales;
        }
    }
}
