/*
 * Looks up the records whose photos a report needs, choosing the lookup by the text in
 * sTipoPersona. The choices are: a child by CURP, an insured person reached through that child's
 * NSS, or the authorized persons on credentials for that CURP. Results are kept in fields and read
 * afterwards through GetResultNino, GetResultAsegurado and GetResultAutorizado. The command only
 * reads and reports itself as non-transactional. It returns false when the lookup finds nothing or
 * when the type text matches no case.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpAsignaFotoReporteCmd : AbstractCmd
    {
        CartillaVacunacionExtendedDto cartillaVacunacionExtDto;
        /// <summary>
        /// Stays null until a Nino or Asegurado lookup finds a child.
        /// </summary>
        NinoDto resultNino = null;
        AseguradoDto resultAsegurado = null;
        List<CredencialExtendedDto> listCredenciales;
        /// <summary>
        /// Starts empty and is only ever added to, never cleared; it collects the type-2
        /// credentials found by this instance.
        /// </summary>
        List<CredencialExtendedDto> listResultCredenciales = new List<CredencialExtendedDto>();

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dto"></param>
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
            return (cartillaVacunacionExtDto.ToString());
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
            bool bRespuesta = false;

            bRespuesta = ObtenerFotoCredencial();
            
            return bRespuesta;
        }

        /// <summary>
        /// Metodo que recibe un CURP y lo busca segun su tipo de persona.
        /// </summary>
        /// <returns></returns>
        private bool ObtenerFotoCredencial()
        {
            bool bRespuesta = false;

            // The match is exact and case-sensitive, so "nino" or "Niño" falls to the default case
            // and the command returns false.
            switch (cartillaVacunacionExtDto.sTipoPersona)
            {
                case "Nino":

                    NinoDao niDao = new NinoDao(sqlConnection, sqlTransaction);
                    NinoDto niDto = new NinoDto();
                    niDto.sCURPNino = cartillaVacunacionExtDto.sCURPNino;

                    // Success here means only that a child exists for the CURP; the caller reads
                    // that record through GetResultNino.
                    resultNino = niDao.GET_NINO_BY_CURP(niDto);

                    if (resultNino != null)
                    {
                        bRespuesta = true;
                    }
                    else
                    {
                        bRespuesta = false;
                    }

                    break;
                case "Asegurado":

                    NinoDao niDao2 = new NinoDao(sqlConnection, sqlTransaction);
                    NinoDto niDto2 = new NinoDto();
                    niDto2.sCURPNino = cartillaVacunacionExtDto.sCURPNino;

                    // The insured person is reached through the child: the child's sNSS is the key
                    // for GET_ASEGURADO_BY_NSS. A missing child or a missing insured record both
                    // give false, and resultNino stays set even when the insured lookup fails.
                    resultNino = niDao2.GET_NINO_BY_CURP(niDto2);

                    if (resultNino != null)
                    {
                        AseguradoDao assDao = new AseguradoDao(sqlConnection, sqlTransaction);
                        AseguradoDto assDto = new AseguradoDto();
                        assDto.sNSS = resultNino.sNSS;

                        resultAsegurado = assDao.GET_ASEGURADO_BY_NSS(assDto);

                        if (resultAsegurado != null)
                        {
                            bRespuesta = true;
                        }
                        else
                        {
                            bRespuesta = false;
                        }
                    }
                    else
                    {
                        bRespuesta = false;
                    }

                    break;
                case "Autorizado":

                    CredencialDao crDao = new CredencialDao(sqlConnection, sqlTransaction);
                    CredencialDto crDto = new CredencialDto();
                    crDto.sCURPNino = cartillaVacunacionExtDto.sCURPNino;

                    // Credentials are searched by the child's CURP; every entry found is checked,
                    // but only type 2 is kept.
                    listCredenciales = crDao.SEARCH_PERSONAS_BY_CURP(crDto);

                    if (listCredenciales.Count > 0)
                    {
                        foreach (CredencialExtendedDto cdto in listCredenciales)
                        {
                            // Example: three credentials with types 1, 2 and 2 leave two entries
                            // in listResultCredenciales, and each of those then gets a photo
                            // lookup.
                            if (cdto.iCveTipoPersona == 2)
                                listResultCredenciales.Add(cdto);
                            
                        }

                        foreach(CredencialExtendedDto cdto in listResultCredenciales)
                        {
                            PersonaAutorizadaDao paDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
                            PersonaAutorizadaDto paDto = new PersonaAutorizadaDto();
                            
                            paDto.sCvePersonaAutorizada = cdto.sCvePersonaAutorizada;

                            // paDto is replaced by the search result; when that result is null,
                            // the credential keeps its existing btFoto.
                            paDto = paDao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(paDto);

                            if(paDto != null)
                            {
                                cdto.btFoto = paDto.btFoto;
                            }

                        }

                        // The result is true whenever any credential was found, even if none had
                        // type 2 and the filtered list is empty.
                        bRespuesta = true;
                    }
                    else
                    {
                        bRespuesta = false;
                    }

                    break;
                default:
                    break;
            }

            return bRespuesta;
        }

        public NinoDto GetResultNino()
        {
            return resultNino;
        }

        public AseguradoDto GetResultAsegurado()
        {
            return resultAsegurado;
        }

        /// <summary>
        /// Returns the filtered type-2 list with photos copied in, not the full search result.
        /// </summary>
        public List<CredencialExtendedDto> GetResultAutorizado()
        {
            return listResultCredenciales;
        }
    }
}
