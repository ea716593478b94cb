/*
 * Validates a child's credential entered by hand, meaning CURP plus credential folio, and gathers
 * the data shown at check-in. PerformOperation chains private lookups that share state through
 * fields. The first loads the child into resultNino. Next come the credential, which copies the
 * child's enrollment date, and the room and shift. After that it loads the insured or responsible
 * person depending on the credential's person type, then the photo, today's hour and today's
 * entry/exit total. Each step writes into resultCredencialExtendedDto, so their order matters. The
 * outcome is a code in iEstatusCredencial plus an optional message, read through the getters.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using Microsoft.VisualBasic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobValidarCredAManualCmd : AbstractCmd
    {
        AsistenciaExtendedDto asistenciaExtendedDto;
        NinoDto resultNino = null;
        CredencialExtendedDto resultCredencialExtendedDto = null;
        SalaNinoExtendedDto resultSalaNinoExtendedDto = null;
        /// <summary>
        /// Result codes set here: 4 when the child's status is 4, 2 when the enrollment date is
        /// still in the future, and 0 when no credential matches. Otherwise it holds the
        /// credential's own iCveEstatus.
        /// </summary>
        int iEstatusCredencial = 0;
        /// <summary>
        /// Only set when no room/shift change is found for the admission month. Validation errors
        /// go through AddValidationError instead.
        /// </summary>
        String sMensaje = "";

        public CtrlPobValidarCredAManualCmd(AsistenciaExtendedDto dto)
        {
            this.asistenciaExtendedDto = dto;

            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobValidarCredAManualCmd";
        }

        protected override String GetArgumentString()
        {
            return asistenciaExtendedDto.ToString();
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
            bool result = false;

            // ObtenerNinoByCurp must succeed first, because every later step reads resultNino, for
            // example its enrollment date and NSS.
            if (ObtenerNinoByCurp())
            {//si el nino buscado existe ya que en las tablas se encuentra el nino buscado
                // Status 4 ends validation early with success. No credential is loaded, so
                // GetResultCredencial stays null.
                if (resultNino.siCveEstatus == 4)
                {//si el nino buscado cuenta con un estatus de baja
                    iEstatusCredencial = 4;
                    result = true;
                }
                else
                {//si el nino no se encuentra de baja
                    if (ObtenerCredencialByFolioCurp())
                    {//si la credencial fue obtenida
                        // DateDiff in days from the enrollment date to today is negative only when
                        // enrollment is later than today. Enrollment tomorrow gives -1, so code 2
                        // is returned before the credential status is looked at.
                        if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(resultNino.dFechaInscripcion), DateTime.Now.Date) < 0)
                        {
                            iEstatusCredencial = 2;
                            return true;
                        }
                        //verificamos que la credencial este activa
                        if (resultCredencialExtendedDto.iCveEstatus == 6)
                        {
                            //se continua con la peticion de la creddencial
                            if (ObtenerTurnoSalaByCurpMesIngreso())//obtenemos el turno y sala del nino
                            {
                                // Person type 1 loads names through the child's insured record.
                                // Other types load them through the credential's authorized-person
                                // key.
                                if (resultCredencialExtendedDto.iCveTipoPersona == 1)
                                {//es el titular y obtenemos los datos
                                    if (ObtenerNinoAseguradoByCurp())//obtenemos los datos del asegurado
                                    {
                                        //obtenemos la foto de la credecial
                                        ObtenerFotoCredencial();
                                        //obtenemos la hora de llegada o salida del nino

                                        ObtenerHoraByCurp();

                                        //sacamos el total de entradas y salidas
                                        ObtenerTotalEntradasSalidas();
                                    }
                                    else
                                    {
                                        AddValidationError("No existe la credencial del responsable.");
                                        return false;
                                    }
                                }
                                else
                                {
                                    if (ObtenerNinoResponsableByCveCurp())
                                    {
                                        //obtenemos la foto de la credecial
                                        ObtenerFotoCredencial();
                                        //obtenemos la hora de llegada o salida del nino

                                        ObtenerHoraByCurp();

                                        //sacamos el total de entradas y salidas
                                        ObtenerTotalEntradasSalidas();
                                    }
                                    else
                                    {
                                        AddValidationError("No existe la credencial del responsable.");
                                        return false;
                                    }
                                }
                            }
                            else
                            {
                                sMensaje = "El mes actual no tiene registrados cambios de sala.";
                                // Returns false with sMensaje set and no validation error, so
                                // callers must read GetResultMensaje to learn why.
                                return false;
                            }
                        }
                        // Reached both after enrichment, where the value is 6, and for inactive
                        // credentials, where their own status is passed on unchanged.
                        this.iEstatusCredencial = (int)resultCredencialExtendedDto.iCveEstatus;
                        result = true;
                    }
                    else
                    {
                        // No credential for this CURP and folio is not a failure. The caller gets
                        // true with code 0.
                        iEstatusCredencial = 0;
                        result = true;
                    }
                }
            }
            else
            {//el nino buscado no existe presenta un CURP inválido
                this.AddValidationError("CURP Inválido.");
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Stores the child in resultNino. It is null when the CURP is unknown, and the method's
        /// return value tells the caller so.
        /// </summary>
        private bool ObtenerNinoByCurp()
        {
            bool result = false;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto ninoDto = new NinoDto();
            ninoDto.sCURPNino = asistenciaExtendedDto.sCURPNino;

            resultNino = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if (resultNino != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        private bool ObtenerCredencialByFolioCurp()
        {
            bool result = false;
            CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
            CredencialDto credencialDto = new CredencialDto();

            credencialDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            credencialDto.siFolio = asistenciaExtendedDto.siFolioCredencial;

            resultCredencialExtendedDto = credencialDao.GET_CREDENCIAL_BY_FOLIO_CURP(credencialDto);

            if (resultCredencialExtendedDto != null)
            {
                // The credential gets the child's enrollment date so the caller sees it on the
                // returned credential. This requires resultNino to be loaded already.
                resultCredencialExtendedDto.dFechaInscripcion = resultNino.dFechaInscripcion;
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        private bool ObtenerTurnoSalaByCurpMesIngreso()
        {
            bool result = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaNinoExtendedDto salaNinoDto = new SalaNinoExtendedDto();
            salaNinoDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            salaNinoDto.sMesIngreso = asistenciaExtendedDto.sMesIngreso;
            // Status 3 restricts the query to authorized room changes for the child's admission
            // month.
            salaNinoDto.iCveEstatus = 3;//cambio de sala autorizado

            resultSalaNinoExtendedDto = salaNinoDao.GET_TURNO_SALA_BY_CURP_MESING(salaNinoDto);

            if (resultSalaNinoExtendedDto != null)
            {
                // Child name, room and shift descriptions are copied onto the credential that the
                // caller receives.
                resultCredencialExtendedDto.sNombreNino = resultSalaNinoExtendedDto.sNombreMenor;
                resultCredencialExtendedDto.sDescSala = resultSalaNinoExtendedDto.sDescripcion;
                resultCredencialExtendedDto.sDescTurno = resultSalaNinoExtendedDto.sDescripcionTurno;

                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Used when the credential holder is type 1. It fills the insured, responsible and
        /// relationship names from the insured lookup by the child's CURP.
        /// </summary>
        private bool ObtenerNinoAseguradoByCurp()
        {
            bool result = false;
            CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
            CredencialDto credencialDto = new CredencialDto();
            credencialDto.sCURPNino = asistenciaExtendedDto.sCURPNino;

            CredencialExtendedDto resultNinoAsegurado = credencialDao.GET_NINO_ASEGURADO_BY_CURP(credencialDto);

            if (resultNinoAsegurado != null)
            {
                resultCredencialExtendedDto.sNombreAsegurado = resultNinoAsegurado.sNombreAsegurado;
                resultCredencialExtendedDto.sNombreResponsable = resultNinoAsegurado.sNombreResponsable;
                resultCredencialExtendedDto.sParentesco = resultNinoAsegurado.sParentesco;

                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Used for non-titular holders. It queries by CURP plus the credential's
        /// sCvePersonaAutorizada, so the credential must already be loaded.
        /// </summary>
        private bool ObtenerNinoResponsableByCveCurp()
        {
            bool result = false;
            CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
            CredencialExtendedDto credencialDto = new CredencialExtendedDto();
            credencialDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            credencialDto.sCvePersonaAutorizada = resultCredencialExtendedDto.sCvePersonaAutorizada;

            CredencialExtendedDto resultNinoAsegurado = credencialDao.GET_NINO_RESPONSABLE_BY_CVECURP(credencialDto);

            if (resultNinoAsegurado != null)
            {
                resultCredencialExtendedDto.sNombreAsegurado = resultNinoAsegurado.sNombreAsegurado;
                resultCredencialExtendedDto.sNombreResponsable = resultNinoAsegurado.sNombreResponsable;
                resultCredencialExtendedDto.sParentesco = resultNinoAsegurado.sParentesco;

                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Chooses the photo source by person type: type 1 reads the insured person's record by the
        /// child's NSS, and type 2 reads the authorized person by key. A null type or any other
        /// value leaves btFoto unchanged and returns false.
        /// </summary>
        private bool ObtenerFotoCredencial()
        {
            bool result = false;
            if (resultCredencialExtendedDto.iCveTipoPersona != null)
            {
                switch ((Int32)resultCredencialExtendedDto.iCveTipoPersona)
                {
                    case 1:
                        AseguradoDao ninoAseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
                        AseguradoDto ninoAseguradoDto = new AseguradoDto();
                        ninoAseguradoDto.sNSS = resultNino.sNSS;

                        ninoAseguradoDto = ninoAseguradoDao.GET_ASEGURADO_BY_NSS(ninoAseguradoDto);

                        if (ninoAseguradoDto != null)
                        {
                            resultCredencialExtendedDto.btFoto = ninoAseguradoDto.btFoto;

                            result = true;
                        }
                        else
                        {
                            result = false;
                        }
                        break;
                    case 2:
                        PersonaAutorizadaDao personaAutDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
                        PersonaAutorizadaDto personaAutDto = new PersonaAutorizadaDto();
                        personaAutDto.sCvePersonaAutorizada = resultCredencialExtendedDto.sCvePersonaAutorizada;

                        personaAutDto = personaAutDao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(personaAutDto);

                        if (personaAutDto != null)
                        {
                            resultCredencialExtendedDto.btFoto = personaAutDto.btFoto;

                            result = true;
                        }
                        else
                        {
                            result = false;
                        }
                        break;
                }
            }

            return result;
        }

        private bool ObtenerHoraByCurp()
        {
            bool result = true;
            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            AsistenciaDto asistenciaDto = new AsistenciaDto();
            asistenciaDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            // Round-tripping through the short date string drops the time, giving today at
            // midnight in the current culture.
            asistenciaDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());

            // Whatever the DAO returns for today's record of this child is shown as the hour,
            // including null.
            resultCredencialExtendedDto.sHora = asistenciaDao.GET_HORA_BY_CURP(asistenciaDto);

            return result;
        }

        private bool ObtenerTotalEntradasSalidas()
        {
            bool result = true;

            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            AsistenciaDto asistenciaDto = new AsistenciaDto();
            // Only the date is set on the query DTO here, with no CURP. The DAO's count is cast to
            // int.
            asistenciaDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());

            resultCredencialExtendedDto.iTotalES = (int)asistenciaDao.GET_TOTAL_ENTRADAS_SALIDAS(asistenciaDto);

            return result;
        }

        public int GetResultEstatusCredencial()
        {
            return iEstatusCredencial;
        }

        /// <summary>
        /// Null when the child is unknown, has status 4, or has no credential with the given folio.
        /// </summary>
        public CredencialExtendedDto GetResultCredencial()
        {
            return resultCredencialExtendedDto;
        }

        public String GetResultMensaje()
        {
            return this.sMensaje;
        }

        /// <summary>
        /// Null when the CURP did not match any child.
        /// </summary>
        public NinoDto GetResultNino()
        {
            return this.resultNino;
        }
    }
}
