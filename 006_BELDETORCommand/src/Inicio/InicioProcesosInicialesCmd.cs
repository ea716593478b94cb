/*
 * Runs the start-of-session maintenance for a unit as one command. It checks the unit with
 * VERIFICA_SP, and only if that passes does it run the temporary-leave handling, status updates,
 * period closings, withdrawal processes, vaccine and evaluation updates, expired-request
 * cancellation and fingerprint deletion, in that order. Several steps depend on the clock: the
 * cutoff in dfecha, Fridays and the day of the month. User interaction goes through the
 * MandaMensaje event, whose handler shows text and can hand back a choice through the ref
 * argument. Results needed later stay in fields: the VERIFICA_SP outcome and the automatically
 * cancelled requests.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao.Huella_Digital;
using System.Security.Cryptography;
using UnidadExtendedDto = BELDETOR.Dto.Expediente.UnidadExtendedDto;

namespace BELDETOR.Command.Inicio
{
    public class InicioProcesosInicialesCmd : AbstractCmd
    {
        private UnidadExtendedDto unidadExtendedDto;
        private VigenciaDto vigenciaDto;
        private bool bExitoVerificaSP = false;
        /// <summary>
        /// Cutoff compared with today's date in PerformOperation; DateTime.Parse reads the day and
        /// month order using the current culture.
        /// </summary>
        DateTime dfecha = DateTime.Parse("01/08/2005");//Date에 변환
        /// <summary>
        /// sEnter followed by sTabulador forms a carriage return plus line feed, used as the line
        /// break inside message text.
        /// </summary>
        private string sEnter = Convert.ToString('\r');
        private string sTabulador = Convert.ToString('\n');
        /// <summary>
        /// Shared ref target for informational messages; the values handlers write into it are not
        /// read.
        /// </summary>
        private int iRespuesta = 0;
        /// <summary>
        /// Filled by GetResultCancelaSolicitudesAutomatic and exposed through
        /// SearchListSolicitudesCanceladasAutomatico.
        /// </summary>
        private List<SolicitudDto> listaSolicitudesCanceladasAutomatico = new List<SolicitudDto>();

        
        public InicioProcesosInicialesCmd(UnidadExtendedDto dtoUnidad, VigenciaDto dtoVigencia)
        {
            this.unidadExtendedDto = dtoUnidad;
            this.vigenciaDto = dtoVigencia;
            this.bIsEncrypted = true;
        }

        public event Mensaje MandaMensaje;
        /// <summary>
        /// The ref respuesta lets the subscriber pass back the user's answer, which
        /// PerformOperation checks for the yes/no question.
        /// </summary>
        public delegate void Mensaje(string mensaje, bool tipoMensaje, Microsoft.VisualBasic.MsgBoxStyle opcion, ref int respuesta);
        private void MuestraMensaje(string mensaje, bool tipoMensaje, Microsoft.VisualBasic.MsgBoxStyle opcion, ref int respuesta)
        {
            // With no subscriber nothing is shown and respuesta keeps whatever value the caller
            // passed in.
            if (MandaMensaje != null)
                MandaMensaje(mensaje, tipoMensaje, opcion, ref respuesta);
        }

        protected override string GetName()
        {
            return "InicioProcesosInicialesCmd";
        }
        protected override string GetArgumentString()
        {
            return unidadExtendedDto.ToString() + vigenciaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            // Returns true, unlike InicioCargaVariablesCmd and InicioMainCmd, which return false.
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool x = false;

            // A failed VERIFICA_SP ends the command before any update runs; bExitoVerificaSP keeps
            // that outcome for GetResultExitoVerificaSP.
            if (VerificarSP() == false)
            {
                return false;
            }
            else
            {
                /*Actualizacion Bajas Temporales PARA EL 1 DE AGOSTO*/
                if (System.DateTime.Now.Date >= dfecha)
                {
                        //Si ya es dia 1/08/2005 -> dara de baja
                        AplicaBajasTemporales();
                }
                else
                {
                    //Si no es dia 1/08/2005
                    //checa si hay registros
                    //Si hay ->preguntar si desea aplicar 
                    if (VerificaBajasTemporales() == true)
                    {
                        // bn starts at 0, so the temporary leaves are applied now only if a
                        // handler sets it to 1.
                        int bn = 0;
                        
                        MuestraMensaje("El sistema detectó que tiene bajas temporales con fecha de reingreso del 01/08/2005 o posterior. " + sEnter + sTabulador 
                            + sEnter + sTabulador + "" 
                            + "   * Si da clic en [Si], el sistema convertira estas bajas en defitivas." + sEnter + sTabulador 
                            + "   * Si da clic en [No] verifique sus bajas temporales y cuando vuelva a entrar al sistema de clic en [Si]." + sEnter + sTabulador 
                            + "   * Si no da clic en [Si] el sistema ejecutará automáticamente el proceso el 1/08/2005.", false, Microsoft.VisualBasic.MsgBoxStyle.YesNo, ref bn);

                        if (bn == 1)
                        {
                            //da de baja los registros
                            AplicaBajasTemporales();
                        }
                    }
                }


                // From here on the booleans returned by the steps are not checked; once
                // VerificarSP has passed, PerformOperation returns true.
                ActualizaEstatusNinos();

                /*Verifica si es viernes, para checar si debe mostarr msg de respaldo*/
                if (System.DateTime.Now.DayOfWeek == DayOfWeek.Friday)
                {
                    MuestraMensaje("Recuerde realizar su respaldo. " + sEnter + sTabulador + "Si usted ya lo realizó, haga caso omiso de este mensaje.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }

                MuestraAlarmaPlaneacion();

                CierraPeriodoAnterior();
              
                // CierraPeriodoAnterior runs every time, while VerificaCierraPeriodo runs only
                // from day 16, the same day CierraPeriodoAnterior switches to period 2.
                if (System.DateTime.Now.Day >= 16)
                {
                    VerificaCierraPeriodo();
                }
                // When GET_ESTATUS_MES_ENVIO reports true for the current year and month, both
                // withdrawal processes are skipped.
                if (BloqueoFechaAsistencia())
                {
                }
                else
                {
                    // Unlike ProcesoBajasProgramadas, this runs only once today has reached the
                    // cutoff in dfecha.
                    if (System.DateTime.Now.Date >= dfecha)
                        BajasFaltasConsecutivas();

                    //CMMC03 - PROCESO PARA DAR DE BAJA A 
                            //- NIÑOS QUE EL SISTEMA DEFINE POR BAJAS PROGRAMADAS 

                        ProcesoBajasProgramadas(); 
                }


                
                //Actualizacion de toda la informacion relacionada a la calendarización
                //de las vacunas de Influenza 
                ActualizacionVacunaInfluenza();

                CancelaEvaluacionesXMenorBaja();
                
                GetResultCancelaSolicitudesAutomatic();

                EliminaHuellasDactilares();

                x = true;
                return x;

            }

        }
        
        /// <summary>
        /// Chooses planning reminders from the last row returned by READ_PARAMETROS; Last() throws
        /// InvalidOperationException if that list is empty.
        /// </summary>
        private void MuestraAlarmaPlaneacion()
        {
            // This global flag selects between a fixed schedule of day offsets and a weekly cycle
            // derived from iMinutasPorCiclo.
            bool isPlaCA = Constants.gbVersionPilotoPlaCA;

            DateTime dtNow = System.DateTime.Now;
            DateTime dtFecha = dtNow.Date;
            Pca_ParametroDao pca_ParametroDao = new Pca_ParametroDao(this.sqlConnection, this.sqlTransaction);
            List<Pca_ParametroDto> pca_ParametroDto = pca_ParametroDao.READ_PARAMETROS();
            
            if (isPlaCA)
            {
                // Whole days from dPrimeraMinuta to today, negative while today is earlier; for
                // example, ten days before gives -10.
                int diferencia = (dtFecha.Date - pca_ParametroDto.Last().dPrimeraMinuta.Date).Days;
                // Outside the range -161 to -1 only the out-of-period notice is shown, and the
                // period it quotes runs from 154 to 3 days before dPrimeraMinuta.
                if (diferencia < -161 || diferencia >= 0)
                {
                    MuestraMensaje("La versión de BELDETOR SmartClient que está ejecutando, está diseñada y preparada para poder operar durante el periodo de Pruebas piloto del módulo de Pla. C. A, que comprende del " + pca_ParametroDto.Last().dPrimeraMinuta.AddDays(-154).ToLongDateString() + " al " + pca_ParametroDto.Last().dPrimeraMinuta.AddDays(-3).ToLongDateString() + ", fuera de ese periodo no será funcional.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
                else
                {
                    // Twelve seven-day windows, each starting 14 days after the one before, from
                    // -161..-155 up to -7..-1; -10 lies outside them all, while -5 falls in the
                    // last. The dates shown are the first day of next week, as GetDateFirstDayWeek
                    // computes it, and the day four days after that.
                    if ((diferencia >= -161 && diferencia <= -155) || (diferencia >= -147 && diferencia <= -141) || (diferencia >= -133 && diferencia <= -127) || (diferencia >= -119 && diferencia <= -113) || (diferencia >= -105 && diferencia <= -99) || (diferencia >= -91 && diferencia <= -85) || (diferencia >= -77 && diferencia <= -71) || (diferencia >= -63 && diferencia <= -57) || (diferencia >= -49 && diferencia <= -43) || (diferencia >= -35 && diferencia <= -29) || (diferencia >= -21 && diferencia <= -15) || (diferencia >= -7 && diferencia <= -1))
                    {
                        MuestraMensaje("Recuerde que las fechas criticas para la prox. " + this.sEnter + this.sTabulador + "Planeación de Alimentos son del " + CommonUtils.GetDateFirstDayWeek(dtFecha.AddDays(7)).ToShortDateString() + " al " + CommonUtils.GetDateFirstDayWeek(dtFecha.AddDays(7)).AddDays(4).ToShortDateString() + " .", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                    }
                }
                // Evaluated separately from the block above, so values in -21..-15 and -7..-1 show
                // two messages, while -14..-8 shows only this install reminder.
                if (diferencia >= -21 && diferencia <= -15)
                {
                    MuestraMensaje("La próxima planeación de alimentos se deberá realizar con la versión oficial liberada de BELDETOR SmartClient, Le sugerimos instalar en el trascurso de esta semana dicha versión.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
                else if (diferencia >= -14 && diferencia <= -8)
                {
                    MuestraMensaje("Recuerde que debe instalar la versión oficial liberada de BELDETOR SmartClient, de lo contrario, su sistema dejara de ser funcional en los próximos días.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
                else if (diferencia >= -7 && diferencia <= -1)
                {
                    MuestraMensaje("Recuerde que debe instalar la versión oficial liberada de BELDETOR SmartClient, de lo contrario, su sistema dejara de ser funcional en los próximos días.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }

            }else
            {
                // Whole weeks from dPrimeraMinuta to the first day of the current week; integer
                // division truncates toward zero, so 10 days before gives -1.
                int semanasTotal = (CommonUtils.GetDateFirstDayWeek(dtFecha) - pca_ParametroDto.Last().dPrimeraMinuta).Days / 7;
                // An iMinutasPorCiclo below 5 makes minutas 0, and the modulo below then throws
                // DivideByZeroException.
                int minutas = pca_ParametroDto.Last().iMinutasPorCiclo / 5;

                // The C# remainder keeps the sign of semanasTotal. With minutas 6, semanasTotal 13
                // gives 13 % 6 + 1 = 2, while semanasTotal -3 gives -3 + 1 = -2.
                int segundaSemanaParaPla = semanasTotal % minutas + 1;

            // Maps -2, -1 and 0 to 4, 5 and 6, the values positive wrapping gives when minutas is
            // 6; a semanasTotal of -4 gives -3, which is not remapped and shows no message.
            if (segundaSemanaParaPla == -2)
            {
                segundaSemanaParaPla = 4;
            }
            if (segundaSemanaParaPla == -1)
            {
                segundaSemanaParaPla = 5;
            }
            if (segundaSemanaParaPla == 0)
            {
                segundaSemanaParaPla = 6;
                }
            // Only these even week numbers trigger the reminder; in the example above, both the 2
            // and the remapped 4 do.
            if (segundaSemanaParaPla == 2 || segundaSemanaParaPla == 4 || segundaSemanaParaPla == 6 || segundaSemanaParaPla == 8)
            {
                    MuestraMensaje("Recuerde que las fechas criticas para la prox. " + this.sEnter + this.sTabulador + "Planeación de Alimentos son del " + CommonUtils.GetDateFirstDayWeek(dtFecha.AddDays(7)).ToShortDateString() + " al " + CommonUtils.GetDateFirstDayWeek(dtFecha.AddDays(7)).AddDays(4).ToShortDateString() + " .", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);

                }
            }
        }

        private bool VerificarSP()
        {
            bool x = false;

            UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);
            x = unidadDao.VERIFICA_SP(this.unidadExtendedDto);

            bExitoVerificaSP = x;
            return x;
        }

        private bool AplicaBajasTemporales()
        {
            bool x = false;

            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            BajaDto dto = new BajaDto();
            dto.dFechaReingreso = Convert.ToDateTime("01/08/2005");
            // Same baja type code as VerificaBajasTemporales, which PerformOperation uses to
            // decide whether to ask before this runs.
            dto.sCveTipoBaja = "02";
            x = bajasDao.APLICA_BAJAS_TEMPORALES(dto);

            return x;
        }

        private bool VerificaBajasTemporales()
        {
            bool x = false;

            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            BajaDto dto = new BajaDto();
            dto.dFechaReingreso = Convert.ToDateTime("20050801");
            dto.sCveTipoBaja = "02";
            x = bajasDao.VERIFICA_BAJAS_TEMPORALES(dto);

            return x;
        }

        private bool ActualizaEstatusNinos()
        {
            bool x = false;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            // Called for every unit whose VERIFICA_SP check passed, with no date condition, before
            // the period and withdrawal steps.
            x = ninoDao.UPDATE_ESTATUS_NINO();
            return x;
        }

        private bool CierraPeriodoAnterior()
        {
            bool x = false;
            RRE_VigengiaDerechosCierresDao dao = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
            BELDETOR.Dto.PRE_VigenciaDerechoCierreDto dto = new BELDETOR.Dto.PRE_VigenciaDerechoCierreDto();
            dto.iAnio = System.DateTime.Today.Year;
            dto.iMes = System.DateTime.Today.Month;

            // Days 1 to 15 give period 1 and days 16 onward give period 2; for example, day 15
            // gives 1 and day 16 gives 2.
            if (System.DateTime.Today.Day <= 15)
                dto.iPeriodo = 1;
            else
                dto.iPeriodo = 2;

            x = dao.CIERRA_PERIODO_ANTERIOR(dto);
            return x;
        }

        private bool VerificaCierraPeriodo()
        {
            bool x = false;
            RRE_VigengiaDerechosCierresDao dao=new RRE_VigengiaDerechosCierresDao(this.sqlConnection,this.sqlTransaction);
            
            // Passes the VigenciaDto from the constructor unchanged, unlike CierraPeriodoAnterior,
            // which builds its dto from today's date.
            x = dao.VERIFICA_CIERRA_PERIODO(this.vigenciaDto);
            return x;
        }

        private bool VerificaMes()
        {
            bool x = false;
            RRE_VigengiaDerechosCierresDao dao = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
            BELDETOR.Dto.PRE_VigenciaDerechoCierreDto dto = new BELDETOR.Dto.PRE_VigenciaDerechoCierreDto();
            dto.iMes = System.DateTime.Now.Month;
            dto.iAnio = System.DateTime.Now.Year;


            x = dao.VERIFICA_MES(dto);
            return x;
        }

        private bool BloqueoFechaAsistencia()
        {
            bool x = false;
            DateTime fechaAsistencia=System.DateTime.Now;
            BitacoraEnviosDao dao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BELDETOR.Dto.BitacoraEnviosDto dto = new BitacoraEnviosDto();
            dto.sMesInfo = fechaAsistencia.Year.ToString();

            // Zero-pads the month so sMesInfo is the year followed by two month digits: month 3
            // appends 03, while month 11 appends 11.
            if (fechaAsistencia.Month.ToString().Length < 2)
            {
                dto.sMesInfo = dto.sMesInfo + "0" + fechaAsistencia.Month.ToString();
            }
            else
            {
                dto.sMesInfo += fechaAsistencia.Month;
            }
            x = dao.GET_ESTATUS_MES_ENVIO(dto);
            return x;
        }

        private bool BajasFaltasConsecutivas()
        {
            bool x = false;
            BajasDao dao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            List<BajaExtendedDto> lista = dao.SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS();

          
            // Returns true when the search finds at least one row; this method does nothing
            // further with the rows.
            if (lista.Count > 0)
            {
                x = true;
            }
            else {
                x = false;
            }
            return x;
        }

        private bool ProcesoBajasProgramadas()
        {
            bool x = false;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);


            // Copied into a new list so the merge below can add to it without changing the list
            // the DAO returned.
            List<NinoDto> listaPrimerNoProgramadas = new List<NinoDto>(ninoDao.SEARCH_NINOS_BAJA_PROGRAMADA());
            List<NinoDto> listaSegundaNoProgramadas = ninoDao.SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS();
            bool bEncontrado = false;
            NinoDto ninoDto;
            CredencialDto credencialDto;
            SolicitudDto solicitudDto;
            long iRegNinos = 0;
            AseguradoDto aseguradoDto;
            BajaDto bajaDto;
            string sAnio = "";
            string sMes = "";
            SalaNinoDto salaNinoDto;
            
            foreach (NinoDto o in listaSegundaNoProgramadas)
            {
                bEncontrado = false;
                // Matches on trimmed CURP; because additions go into the list being scanned, a
                // CURP repeated in the second list is added only once.
                foreach (NinoDto q in listaPrimerNoProgramadas)//Elimina niños repetidos
                {
                    if (q.sCURPNino.Trim() == o.sCURPNino.Trim())
                    {
                        bEncontrado = true;
                        break;
                    }
                }
                if (!bEncontrado)
                {
                    // Only the trimmed CURP and the status carry over from the second list.
                    ninoDto = new NinoDto();
                    ninoDto.sCURPNino = o.sCURPNino.Trim();
                    ninoDto.siCveEstatus = o.siCveEstatus;
                    listaPrimerNoProgramadas.Add(ninoDto);
                }
            }

            // For each child, UPDATE_NINO, UPDATE_ESTATUS_CREDENCIAL and UPDATE_ESTATUS_SOLICITUD
            // run first, then the asegurado update, then DELETE_SALA_NINO for the month of the
            // latest baja.
            foreach (NinoDto o in listaPrimerNoProgramadas)
            {
                ninoDto = new NinoDto();
                ninoDto.StartNullDto();
                ninoDto.siCveEstatus = (short)Constants.EEstatus.Baja;
                ninoDto.sCURPNino = o.sCURPNino.Trim();
                ninoDao.UPDATE_NINO(ninoDto);

                credencialDto = new CredencialDto();
                credencialDto.StartNullDto();
                credencialDto.sCURPNino = o.sCURPNino.Trim();
                credencialDao.UPDATE_ESTATUS_CREDENCIAL(credencialDto);

                solicitudDto = new SolicitudDto();
                solicitudDto.StartNullDto();
                solicitudDto.iCveEstatus = (short)Constants.EEstatus.Baja;
                solicitudDto.sCURPNino = o.sCURPNino;
                solicitudDao.UPDATE_ESTATUS_SOLICITUD(solicitudDto);
                
                ninoDto = new NinoDto();
                ninoDto.sCURPNino = o.sCURPNino.Trim();
                ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

                // The child is re-read after the status update; the asegurado is set to Baja only
                // when GET_NINO_BY_CURP returns a row and COUNT_NINOS_X_NSS returns 0 for its NSS.
                if (ninoDto != null)
                {
                    iRegNinos = ninoDao.COUNT_NINOS_X_NSS(ninoDto);
                    if (iRegNinos == 0)
                    {
                        aseguradoDto = new AseguradoDto();
                        aseguradoDto.StartNullDto();
                        aseguradoDto.siCveEstatus = (short)Constants.EEstatus.Baja;
                        aseguradoDto.sNSS = ninoDto.sNSS;
                        aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                    }

                }

                bajaDto = new BajaDto();
                bajaDto.sCURPNino = o.sCURPNino;
                bajaDto = bajasDao.GET_MAX_FECHA_BAJA(bajaDto);

                // Reads dFechaBaja.Value, which throws InvalidOperationException if the returned
                // dto has no date.
                if (bajaDto != null)
                {
                    sAnio = bajaDto.dFechaBaja.Value.Year.ToString();
                    sMes = bajaDto.dFechaBaja.Value.Month.ToString();

                    // Pads the month so sMesIngreso is the year plus two digits; for example,
                    // month 7 becomes 07 after the year.
                    if (sMes.Length == 1)
                    {
                        sMes = "0" + sMes;
                    }

                    salaNinoDto = new SalaNinoDto();
                    salaNinoDto.sMesIngreso = sAnio + sMes;
                    salaNinoDao.DELETE_SALA_NINO(salaNinoDto);

                }

            }

            // Returns true whatever the individual updates reported.
            x = true;
            return x;
        }
        private bool ActualizacionVacunaInfluenza()
        {
            bool x = false;
            CartillaVacunacionDao cartillaDao = new CartillaVacunacionDao(this.sqlConnection, this.sqlTransaction);

            x = cartillaDao.UPDATE_VACUNA_INFLUENZA();
            return x;
        }
        private bool CancelaEvaluacionesXMenorBaja()
        {
            bool x = false;
            EvDProgramacionNinoExamenDao dao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);
            x = dao.UPDATE_CANCELA_EVALUACION_X_NINO_BAJA();
            return x;

        }

        /// <summary>
        /// Exposes the VERIFICA_SP outcome after execution; it is false before the command runs.
        /// </summary>
        public bool GetResultExitoVerificaSP()
        {

            return bExitoVerificaSP;

        }

        private bool GetResultCancelaSolicitudesAutomatic()
        {
            bool x = false;
            SolicitudDao dao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            // Keeps the returned list for SearchListSolicitudesCanceladasAutomatico; this step
            // reports true whatever the list holds.
            listaSolicitudesCanceladasAutomatico = dao.UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO();
            x = true;

            return x;
        }

        public List<SolicitudDto> SearchListSolicitudesCanceladasAutomatico()
        {

            return listaSolicitudesCanceladasAutomatico;

        }

        private bool EliminaHuellasDactilares()
        {
            bool x = false;
            HuellaDigitalDao dao = new HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            // Runs last, after every other start-up step in PerformOperation.
            x = dao.DELETE_HUELLA_DIGITAL_ALL();
            return x;
        }




    }
}
