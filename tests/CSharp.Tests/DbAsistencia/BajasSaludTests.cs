/*
 * Drives the child withdrawal, month close, vaccination card and weight/height commands against a
 * live database, and checks their results through the commands' own queries and through direct
 * SQL. Each test makes a fresh child with Nino, whose random CURP keeps its rows apart from other
 * runs. Borra then removes everything written for that CURP inside a finally block, so a failed
 * assertion still cleans up. Catalogue rows the tests need (vaccine Z9V, room Z91) are inserted
 * with on conflict do nothing and left in place. Each command is run with Execute, which returns
 * an error list, and only then read through its GetResult methods.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Command.Alarmas;
using BELDETOR.Command.Bajas;
using BELDETOR.Command.ControlPoblacion;
using BELDETOR.Command.EncBajas;
using BELDETOR.Command.Expediente;
using BELDETOR.Command.Expediente.PesoTalla;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.EncBajas;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using Xunit;
using static CSharp.Tests.DbAsistencia.DatosPrueba;

namespace CSharp.Tests.DbAsistencia
{
    /// <summary>
    /// Withdrawals with their survey, the vaccination card and the weight/height control through
    /// the commands, against the SQL Server stand-in and the database built from database/.
    /// </summary>
    public class BajasSaludTests
    {
        [Fact]
        public void Baja_ConAsistenciaPosteriorSeRechazaYLaDefinitivaEsUnicaConSuEncuestaYSuReporte()
        {
            DateTime hoy = DateTime.Today;
            // A child of three, enrolled sixty days ago, so today lies well after the enrolment
            // date.
            string curp = Nino(hoy.AddYears(-3), hoy.AddDays(-60));
            // Random.Next excludes its upper bound, so the folio lies in 900000..999998; it only
            // has to identify the application row inserted below.
            int folio = new Random().Next(900000, 999999);
            try
            {
                // An application with status 3 for the child is what lets the withdrawal schedule
                // a survey; the next test writes none and gets survey id 0.
                Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus) values (" + hoy.Year + ", " + folio + ", '" + curp + "', 3)");
                var entrada = new AsistenciaExtendedDto { sCURPNino = curp, dFecha = hoy, sMesIngreso = Mes(hoy), sHora = "08:00:00", iCveTipoPersona = 1 };
                // The attendance registered today is what the backdated withdrawal below collides
                // with; an empty error list means it was stored.
                Assert.Empty(new CtrlPobRegistrarAsistenciaCmd(entrada, new BitacoraDto(), null).Execute());

                // Builds a fresh command on each call, so every attempt runs on its own; only the
                // date varies, always type 01 (reported as DEFINITIVA below) and reason 04.
                Func<DateTime, BajasCrearBajaCmd> baja = dia => new BajasCrearBajaCmd(new BajaDto
                {
                    sCURPNino = curp, dFechaBaja = dia, sCveTipoBaja = "01", sCveMotivoBaja = "04", sObservaciones = "PRUEBA"
                });
                // Dated yesterday, the withdrawal comes before today's attendance and is refused
                // with this message.
                Assert.Contains("tiene asistencias posteriores", Mensajes(baja(hoy.AddDays(-1)).Execute()));

                var alta = baja(hoy);
                var errores = alta.Execute();
                Assert.True(errores.Count == 0, Mensajes(errores));
                // The id of the survey the withdrawal scheduled; it is used below to find the
                // survey in the alarm and to answer it.
                int encuesta = alta.GetResultRegistroEncuestaBajas();
                Assert.True(encuesta > 0);
                // A second definitive withdrawal for the same child is refused, so the child keeps
                // exactly one.
                Assert.Contains("ya cuenta con una baja definitiva", Mensajes(baja(hoy).Execute()));

                var consulta = new BajasConsultarBajasCmd(new BajaDto { sCURPNino = curp });
                consulta.Execute();
                // Single fails unless exactly one row exists, which also shows the refused
                // attempts wrote nothing; the first withdrawal takes consecutive 1 and reason 04
                // reads as NO RECOGER CREDENCIAL.
                BajaExtendedDto registrada = consulta.GetResult().Single();
                Assert.Equal("04", registrada.sCveMotivoBaja);
                Assert.Equal("NO RECOGER CREDENCIAL", registrada.sDescripcionMotivo);
                Assert.Equal(1, registrada.iConsecutivo);

                // The report filtered to today and type 01 must list this child, with its type
                // described as DEFINITIVA.
                var reporte = new BajasReporteBajasCmd(new BajaExtendedDto { dFechaInicio = hoy, dFechaFin = hoy, sCveTipoBaja = "01" });
                reporte.Execute();
                Assert.Contains(reporte.GetResultBajas(), b => b.sCURPNino == curp && b.sDescripcionTipoBaja == "DEFINITIVA");

                // An applied withdrawal for reason 04 is not modified (frmBajaRegistro); another reason is.
                Assert.Empty(new BajasModificarBajaCmd(new BajaDto
                {
                    iConsecutivo = 1, sCURPNino = curp, dFechaBaja = hoy, sCveTipoBaja = "01", sCveMotivoBaja = "02", sObservaciones = "CORREGIDA"
                }).Execute());
                // Running the same query command again re-reads the row, which shows that the
                // change from reason 04 to 02 was saved.
                consulta.Execute();
                Assert.Equal("CORREGIDA", consulta.GetResult().Single().sObservaciones);

                // Each call runs a new unfiltered alarm search, so the before and after checks see
                // the current data.
                Func<AlertBuscarEncuestaBajasCmd> alarma = () =>
                {
                    var cmd = new AlertBuscarEncuestaBajasCmd(new EncBajaProgramacionDto(), new SolicitudExtendedDto());
                    cmd.Execute();
                    return cmd;
                };
                // The survey just scheduled shows in the alarm with a five-day due label.
                Assert.Contains(alarma().GetResultEncuestaBaja(), p => p.Id == encuesta && p.Vencimiento == "5 días");
                var respuestas = new List<EncBajaRespuestaDto> { new EncBajaRespuestaDto { IdCategoriaPregunta = 1, Respuesta = true } };
                // Answering a single category is enough to take the survey out of the alarm.
                Assert.Empty(new EncBajaResponderEncuestaDirectoraCmd(encuesta, respuestas).Execute());
                Assert.DoesNotContain(alarma().GetResultEncuestaBaja(), p => p.Id == encuesta);
            }
            finally
            {
                // Runs even when an assertion fails, and removes every row tied to this CURP, the
                // application and the survey included.
                Borra(curp);
            }
        }

        [Fact]
        public void Baja_PorNoRecogerCredencialSinSolicitudInscritaSeRegistraSinEncuesta()
        {
            DateTime hoy = DateTime.Today;
            string curp = Nino(hoy.AddYears(-3), hoy.AddDays(-60));
            try
            {
                var alta = new BajasCrearBajaCmd(new BajaDto
                {
                    sCURPNino = curp, dFechaBaja = hoy, sCveTipoBaja = "01", sCveMotivoBaja = "04", sObservaciones = "PRUEBA"
                });
                var errores = alta.Execute();
                Assert.True(errores.Count == 0, Mensajes(errores));
                // With no application row for the child, the withdrawal succeeds but schedules no
                // survey, which shows as id 0.
                Assert.Equal(0, alta.GetResultRegistroEncuestaBajas());

                var consulta = new BajasConsultarBajasCmd(new BajaDto { sCURPNino = curp });
                consulta.Execute();
                Assert.Equal("04", consulta.GetResult().Single().sCveMotivoBaja);
            }
            finally
            {
                Borra(curp);
            }
        }

        [Fact]
        public void CierreMes_LaBajaPorFaltasConsecutivasReingresaAlNinoEnPeriodoDeRenovacion()
        {
            DateTime hoy = DateTime.Today;
            string curp = Nino(hoy.AddYears(-3), hoy.AddDays(-60));
            try
            {
                // A withdrawal of type 01 and reason 03, dated yesterday, written directly for the
                // month close to act on.
                Sql("insert into bajas (Consecutivo, CURPNino, FechaBaja, CveTipoBaja, CveMotivoBaja) values (1, '" + curp + "', '" + hoy.AddDays(-1).ToString("yyyy-MM-dd") + "', '01', '03')");
                // Closes the current month; sMesInfo carries the same month as yyyyMM.
                var errores = new IxdeVio.Web.Service.Command.SistEjecutarProcesoCierreMesCmd(new BajaExtendedDto { iMes = hoy.Month, iAnio = hoy.Year, sMesInfo = Mes(hoy) }).Execute();
                Assert.True(errores.Count == 0, Mensajes(errores));
                // Status 6 on both the child and the application is the re-entry this test
                // expects.
                Assert.Equal("6", Sql("select CveEstatus from ninos where CURPNino = '" + curp + "'").ToString());
                // Neither Nino nor this test writes an application, so this read yields a value
                // only if the close process leaves one for the child; a null result would throw in
                // ToString.
                Assert.Equal("6", Sql("select CveEstatus from solicitudes where CURPNino = '" + curp + "'").ToString());
            }
            finally
            {
                Borra(curp);
            }
        }

        [Fact]
        public void Vacuna_LaDosisAdicionalSeNumeraAvisaVencidaYAplicadaSaleDeLaAlarma()
        {
            DateTime hoy = DateTime.Today;
            string curp = Nino(hoy.AddYears(-1), hoy.AddDays(-30));
            try
            {
                // The card row later reports type 9, which it can only take from this vaccine; a
                // Z9V row left by an earlier run is kept.
                Sql("insert into vacuna (CveVacuna, Descripcion, Enfermedad, CveTipoVacuna, Icono) values ('Z9V', 'VACUNA PRUEBA', 'PRUEBA', 9, 'z.png') "
                    + "on conflict do nothing");
                var filtro = new CartillaVacunacionDto { sCURPNino = curp, sCveVacuna = "Z9V", iCveEsquemaVacunacion = 9901 };
                var busca = new ExpBuscarDosisVAdicionalCmd(filtro);
                busca.Execute();
                // With no dose on record the next dose number is 1 and none exists; after dose 1
                // is inserted, the same query gives 2.
                Assert.Equal(1, busca.GetResultNumMaxDosis());
                Assert.False(busca.GetResultExisteDosis());

                var dosis = new CartillaVacunacionDto
                {
                    sCURPNino = curp, sCveVacuna = "Z9V", sCveDosis = "1", dFechaProg = hoy.AddDays(-10), dFechaAplic = null, iCveEsquemaVacunacion = 9901
                };
                // Dose 1 was programmed ten days ago and has no application date, so it is overdue
                // for the alarm below.
                Assert.Empty(new ExpInsertarVAdicionalCmd(new DosisDto("Z9V", "1", 0, 9901), dosis, true).Execute());
                busca = new ExpBuscarDosisVAdicionalCmd(filtro);
                busca.Execute();
                Assert.Equal(2, busca.GetResultNumMaxDosis());

                Func<bool> enAlarma = () =>
                {
                    // The alarm search is given an empty omitted-vaccines list and no other
                    // filter.
                    var alarma = new AlertBuscarVacunasCmd(new CartillaVacunacionExtendedDto { alVacunasOmitidas = new ArrayList() });
                    alarma.Execute();
                    return alarma.GetResultVacunas().Any(v => v.sCURPNino == curp);
                };
                Assert.True(enAlarma());

                // Recording today's application of dose 1 must take the child out of the overdue
                // alarm.
                Assert.Empty(new ExpGuardarCartillaCmd(new CartillaVacunacionDto
                {
                    sCURPNino = curp, sCveVacuna = "Z9V", sCveDosis = "1", dFechaAplic = hoy, iCveTipoAplicacionDosis = 1, sObservaciones = "APLICADA"
                }).Execute());
                Assert.False(enAlarma());

                var cartilla = new ExpBuscarCartillaCmd(new CartillaVacunacionDto { sCURPNino = curp });
                cartilla.Execute();
                // The card reports the scheme the additional dose was inserted under, and its
                // single row shows today's application and the vaccine's type 9.
                Assert.Equal(9901, cartilla.GetResultEsquemaVacunacion());
                CartillaVacunacionExtendedDto fila = cartilla.GetResultCartillaVacunacion().Single();
                Assert.Equal(hoy, fila.dFechaAplic);
                Assert.Equal(9, fila.iCveTipoVacuna);
            }
            finally
            {
                Borra(curp);
                // Borra does not touch the dosis table, so the Z9V doses are deleted here; the
                // vaccine row itself stays.
                Sql("delete from dosis where CveVacuna = 'Z9V'");
            }
        }

        [Fact]
        public void PesoTalla_UnaMedicionYUnDictamenPorDia()
        {
            DateTime hoy = DateTime.Today;
            string curp = Nino(hoy.AddYears(-1), hoy.AddDays(-30));
            try
            {
                Func<string> mide = () => Mensajes(new ExpInsertarNinoTallaPesoCmd(new NinoTallaPesoDto
                {
                    sCURPNino = curp, dFechaMedicion = hoy, nPeso = 9.5m, nTalla = 74.2m, sObservaciones = "", sAcciones = "", iTallaPeso = 4, iTipoTalla = 4, nPC = 45m
                }).Execute());
                // An empty error list joins to an empty string; a second identical measurement for
                // the same day is refused.
                Assert.Equal("", mide());
                Assert.Contains("Ya existe una medición de peso y talla para el día seleccionado", mide());

                // The medical opinion follows the same one-per-day rule as the measurement.
                Func<string> dictamina = () => Mensajes(new ExpPesoTallaAgregaDictamenMedicoCmd(
                    new DictamenMedicoDto(curp, hoy, 1, 1, "SANO", false, null)).Execute());
                Assert.Equal("", dictamina());
                Assert.Contains("Ya existe un dictamen médico del menor en este día", dictamina());
            }
            finally
            {
                Borra(curp);
            }
        }
    }
}
