/*
 * Checks a child's credential entered by hand for attendance and, when it is active, fills a
 * CredencialExtendedDto with the data to display. PerformOperation loads the child by CURP, then
 * the credential by CURP and folio. The helpers then write sala and turno, responsible-person
 * names, photo, the current hour and the day's entry/exit total into that same
 * resultCredencialExtendedDto, so they can only run after ObtenerCredencialByFolioCurp has set it.
 * The outcome is a numeric status read through GetResultEstatusCredencial, plus the child, the
 * credential and an optional message from the other getters.
 */
using Microsoft.VisualBasic;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using System;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobValidarCredAManualCmd : AbstractCmd
    {
        private AsistenciaExtendedDto asistenciaExtendedDto;
        /// <summary>
        /// Status given to the caller: 4 when the child's own status is 4, 2 when enrollment is
        /// later than today, 0 when no credential matches, otherwise the credential's iCveEstatus.
        /// </summary>
        int iEstatusCredencial=0;

        private NinoDto resultNino;
        private CredencialExtendedDto resultCredencialExtendedDto;
        private SalaNinoExtendedDto resultSalaNinoExtendedDto;
        /// <summary>
        /// Set only when no sala row exists for the month of entry; no validation error is added in
        /// that case.
        /// </summary>
        string sMensaje = "";

        public CtrlPobValidarCredAManualCmd(AsistenciaExtendedDto dto)
        {
            this.asistenciaExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobValidarCredAManualCmd";
        }

        protected override string GetArgumentString()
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
            bool bResult = false;
            // A null child means the CURP is unknown, and the command fails with a validation
            // error.
            if (ObtenerNinoByCurp())
            {
                // Status 4 on the child skips every credential check and reports success with code
                // 4.
                if (resultNino.siCveEstatus == 4)
                {
                    iEstatusCredencial = 4;
                    bResult = true;                   
                    
                }
                else
                {

                    if (ObtenerCredencialByFolioCurp())
                    {
                        // DateDiff counts days from the enrollment day to today; a negative value
                        // means enrollment lies ahead, for example one day ahead gives -1. In that
                        // case code 2 is returned before the credential status is looked at.
                        if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(resultNino.dFechaInscripcion), DateTime.Now.Date) < 0)
                        {

                            iEstatusCredencial = 2;
                            return true;
                        }


                        // Only status 6 gathers display data; any other status goes straight to
                        // reporting its own code.
                        if (resultCredencialExtendedDto.iCveEstatus == 6)
                        {
                            // Without a sala row for the month of entry, the command fails with
                            // sMensaje set, and iEstatusCredencial keeps its current value, 0 on a
                            // fresh instance.
                            if (ObtenerTurnoSalaByCurpMesIngreso())
                            {
                                //valida si es aseguradp o no asegurado
                                if (resultCredencialExtendedDto.iCveTipoPersona == 1)
                                {
                                    if (ObtenerNinoAseguradoByCurp())
                                    {
                                        // The three helpers' return values are not checked, so a
                                        // missing photo leaves btFoto unchanged and the command
                                        // still succeeds.
                                        ObtenerFotoCredencial();
                                        ObtenerHoraByCurp();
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
                                        ObtenerFotoCredencial();
                                        ObtenerHoraByCurp();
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

                                return false;
                            }
                        }
                        // .Value requires iCveEstatus to be set; a null status throws
                        // InvalidOperationException.
                        this.iEstatusCredencial = resultCredencialExtendedDto.iCveEstatus.Value;
                        bResult = true;                        
                    }
                    else
                    {
                        // No credential for this CURP and folio still counts as success, reported
                        // as code 0.
                        iEstatusCredencial = 0;
                        bResult = true;                        
                    }
                }
            }
            else
            {
                AddValidationError("CURP Inválido.");              
                bResult = false;
            }            

            return bResult;
        }

        private bool ObtenerNinoByCurp()
        {
            bool bResult = false;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            NinoDto ninoDto = new NinoDto();
            ninoDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            // resultNino feeds later steps: its enrollment day is copied onto the credential, its
            // NSS finds the insured's photo, and GetResultNino returns it.
            resultNino = ninoDao.GET_NINO_BY_CURP(ninoDto);
            if (this.resultNino != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool ObtenerCredencialByFolioCurp()
        {
            bool bResult = false;
            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            CredencialDto credencialDto = new CredencialDto();
            credencialDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            // siFolioCredencial.Value throws when the folio is null.
            credencialDto.siFolio = asistenciaExtendedDto.siFolioCredencial.Value;
            this.resultCredencialExtendedDto = credencialDao.GET_CREDENCIAL_BY_FOLIO_CURP(credencialDto);
            if (this.resultCredencialExtendedDto != null)
            {
                // Copies the child's enrollment day onto the credential so the caller receives it
                // with the rest of the display data.
                this.resultCredencialExtendedDto.dFechaInscripcion = this.resultNino.dFechaInscripcion;
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool ObtenerTurnoSalaByCurpMesIngreso()
        {
            bool bResult = false;

            SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            SalaNinoExtendedDto salaNinoExtendedDto = new SalaNinoExtendedDto();
            salaNinoExtendedDto.sCURPNino = this.asistenciaExtendedDto.sCURPNino;
            salaNinoExtendedDto.sMesIngreso = this.asistenciaExtendedDto.sMesIngreso;
            // A fixed status of 3 is sent as part of the search key, together with the CURP and
            // month of entry.
            salaNinoExtendedDto.iCveEstatus = 3;
            this.resultSalaNinoExtendedDto = salaNinoDao.GET_TURNO_SALA_BY_CURP_MESING(salaNinoExtendedDto);
            
            if (this.resultSalaNinoExtendedDto != null)
            {
                
                // The child's name and the sala and turno descriptions overwrite those fields on
                // the credential result.
                this.resultCredencialExtendedDto.sNombreNino = this.resultSalaNinoExtendedDto.sNombreMenor;
                this.resultCredencialExtendedDto.sDescSala = this.resultSalaNinoExtendedDto.sDescripcion;
                this.resultCredencialExtendedDto.sDescTurno = this.resultSalaNinoExtendedDto.sDescripcionTurno;
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;

        }

        private bool ObtenerNinoAseguradoByCurp()
        {
            bool bResult = false;
            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            CredencialDto credencialDto = new CredencialDto();
            credencialDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            // Searched by CURP alone, unlike the responsible-person lookup, which also uses the
            // authorized-person key.
            CredencialExtendedDto credencialExtendedDto = credencialDao.GET_NINO_ASEGURADO_BY_CURP(credencialDto);
            if (credencialExtendedDto != null)
            {
                this.resultCredencialExtendedDto.sNombreAsegurado = credencialExtendedDto.sNombreAsegurado;
                this.resultCredencialExtendedDto.sNombreResponsable = credencialExtendedDto.sNombreResponsable;
                this.resultCredencialExtendedDto.sParentesco = credencialExtendedDto.sParentesco;
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool ObtenerNinoResponsableByCveCurp()
        {
            bool bResult = false;
            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            CredencialExtendedDto credencialExtendedDto = new CredencialExtendedDto();
            credencialExtendedDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            // Uses the authorized-person key from the credential loaded by
            // ObtenerCredencialByFolioCurp.
            credencialExtendedDto.sCvePersonaAutorizada = this.resultCredencialExtendedDto.sCvePersonaAutorizada;
            CredencialExtendedDto credencialExtendedDto2 = credencialDao.GET_NINO_RESPONSABLE_BY_CVECURP(credencialExtendedDto);
            if (credencialExtendedDto2 != null)
            {
                // The names and relationship overwrite those fields on the shared credential
                // result.
                this.resultCredencialExtendedDto.sNombreAsegurado = credencialExtendedDto2.sNombreAsegurado;
                this.resultCredencialExtendedDto.sNombreResponsable = credencialExtendedDto2.sNombreResponsable;
                this.resultCredencialExtendedDto.sParentesco = credencialExtendedDto2.sParentesco;
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool ObtenerFotoCredencial()
        {
            bool bResult = false;
            // Type 1 reads the photo from the insured record found by the child's NSS, type 2 from
            // the authorized person found by key. Any other type leaves btFoto untouched and
            // returns false.
            switch (this.resultCredencialExtendedDto.iCveTipoPersona)
            {
                case 1:
                    AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
                    AseguradoDto aseguradoDto = new AseguradoDto();
                    aseguradoDto.sNSS = this.resultNino.sNSS;
                    aseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
                    if (aseguradoDto != null)
                    {
                        this.resultCredencialExtendedDto.btFoto = aseguradoDto.btFoto;
                        bResult = true;
                    }
                    else
                    {
                        bResult = false;
                    }
                    break;
                case 2:
                    PersonaAutorizadaDao personaAutorizadaDao = new PersonaAutorizadaDao(this.sqlConnection, this.sqlTransaction);
                    PersonaAutorizadaDto personaAutorizadaDto = new PersonaAutorizadaDto();
                    personaAutorizadaDto.sCvePersonaAutorizada = this.resultCredencialExtendedDto.sCvePersonaAutorizada;
                    personaAutorizadaDto = personaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(personaAutorizadaDto);
                    if (personaAutorizadaDto != null)
                    {
                        this.resultCredencialExtendedDto.btFoto = personaAutorizadaDto.btFoto;
                        bResult = true;
                    }
                    else
                    {
                        bResult = false;
                    }
                    break;
            }
            return bResult;
        }

        private bool ObtenerHoraByCurp()
        {
            bool bResult = true;
            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            AsistenciaDto asistenciaDto = new AsistenciaDto();
            asistenciaDto.sCURPNino = asistenciaExtendedDto.sCURPNino;
            // Formatting today as a short date string and parsing it back drops the time of day,
            // leaving midnight of the current day; both steps use the current culture.
            asistenciaDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());
            // The key holds only the CURP and today.
            this.resultCredencialExtendedDto.sHora = asistenciaDao.GET_HORA_BY_CURP(asistenciaDto);

            return bResult;
        }

        private bool ObtenerTotalEntradasSalidas()
        {
            bool bResult = true;
            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            AsistenciaDto asistenciaDto = new AsistenciaDto();
            // Only today is set in the key; no CURP is given.
            asistenciaDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());
            // The DAO's result is cast to int to fit iTotalES.
            this.resultCredencialExtendedDto.iTotalES = (int)asistenciaDao.GET_TOTAL_ENTRADAS_SALIDAS(asistenciaDto);

            return bResult;
        }

        /// <summary>
        /// Read after PerformOperation; a fresh instance returns 0.
        /// </summary>
        public int GetResultEstatusCredencial()
        {
            return this.iEstatusCredencial;
        }

        /// <summary>
        /// Returns the object the helpers filled, or null when no credential was found or before
        /// the command runs.
        /// </summary>
        public CredencialExtendedDto GetResultCredencial()
        {
            return this.resultCredencialExtendedDto;
        }

        /// <summary>
        /// Empty unless the sala lookup failed.
        /// </summary>
        public string GetResultMensaje()
        {
            return this.sMensaje;
        }

        /// <summary>
        /// Returns the child loaded by CURP, or null when the CURP was unknown.
        /// </summary>
        public NinoDto GetResultNino()
        {
            return resultNino;
        }
    }
}
