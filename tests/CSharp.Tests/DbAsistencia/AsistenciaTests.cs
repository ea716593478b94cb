/*
 * Checks attendance, month-close alarms, block saving and justifications by running the
 * population-control commands. Each test makes its own children with Nino from DatosPrueba and
 * removes them with Borra in a finally block, so a failed assertion leaves no child behind.
 * Registra and Consulta fail the test on any error from a command and hand back the movement's
 * sequence number or the child's row of the day. Sql writes bitacoraenvios rows directly to close
 * a month, and the same test deletes them again.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Command.Alarmas;
using BELDETOR.Command.ControlPoblacion;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using Xunit;
using static CSharp.Tests.DbAsistencia.DatosPrueba;

namespace CSharp.Tests.DbAsistencia
{
    /// <summary>
    /// Attendance and justifications through the commands of population control, against the SQL
    /// Server stand-in and the database built from database/.
    /// </summary>
    public class AsistenciaTests
    {
        /// <summary>
        /// A non-manual movement of person type 1 with no authorised person; sMesIngreso comes from
        /// the day through Mes, as in every DTO of this class.
        /// </summary>
        static AsistenciaExtendedDto Movimiento(string curp, DateTime dia, string hora)
        {
            return new AsistenciaExtendedDto
            {
                sCURPNino = curp, dFecha = dia, sMesIngreso = Mes(dia), sHora = hora, iEsManual = 0,
                iCveTipoPersona = 1, sCvePersonaAutorizada = ""
            };
        }

        /// <summary>
        /// Returns the number the command gives the movement within the child's day: 1 for the
        /// first, 2 for the second, 3 for the third, as the test asserts.
        /// </summary>
        static long Registra(string curp, DateTime dia, string hora)
        {
            var cmd = new CtrlPobRegistrarAsistenciaCmd(Movimiento(curp, dia, hora), new BitacoraDto(), null);
            var errores = cmd.Execute();
            Assert.True(errores.Count == 0, Mensajes(errores));
            return cmd.GetResultOIDClave();
        }

        /// <summary>
        /// Queries room Z91, shift 01 for the day and takes the child's one row; Single fails if
        /// the child is missing or listed twice. A child made by Nino is listed even without
        /// attendance, with an empty entry time.
        /// </summary>
        static AsistenciaExtendedDto Consulta(string curp, DateTime dia)
        {
            var cmd = new CtrlPobConsultarAsistenciasCmd(new AsistenciaExtendedDto { sCveSala = "Z91", sCveTurno = "01", dFecha = dia, sMesIngreso = Mes(dia) });
            var errores = cmd.Execute();
            Assert.True(errores.Count == 0, Mensajes(errores));
            return cmd.GetResult().Single(a => a.sCURPNino == curp);
        }

        [Fact]
        public void Asistencia_EntradaYSalidaSeNumeranElMesCerradoSeRechazaYSeAvisanSinSalidaYFaltas()
        {
            DateTime hoy = DateTime.Today;
            string curp = Nino(hoy.AddYears(-2), hoy.AddDays(-40));
            string ausente = Nino(hoy.AddYears(-2), hoy.AddDays(-40));
            // Its month is the one written as '203103' into bitacoraenvios below.
            DateTime cerrado = new DateTime(2031, 3, 3);
            try
            {
                Assert.Equal(1, Registra(curp, hoy, "08:05:00"));
                Assert.Equal(2, Registra(curp, hoy, "15:30:00"));
                // The first movement is the entry and the second the exit, each with its own
                // sequence number.
                AsistenciaExtendedDto fila = Consulta(curp, hoy);
                Assert.Equal("08:05:00", fila.sHoraEntrada);
                Assert.Equal(1, fila.iSecEntrada);
                Assert.Equal("15:30:00", fila.sHoraSalida);
                Assert.Equal(2, fila.iSecSalida);
                Assert.Equal("", Consulta(ausente, hoy).sHoraEntrada);

                // A third movement is an entry without its exit: the closing alarm of the month shows it.
                Assert.Equal(3, Registra(curp, hoy, "16:00:00"));
                // The third movement leaves an entry without an exit, so this alarm lists the
                // child under room Z91.
                var sinSalida = new AlertBuscarSinSalidasCmd(new AsistenciaExtendedDto { sMesIngreso = Mes(hoy), iConsecutivo = 2 });
                sinSalida.Execute();
                Assert.Equal("Z91", sinSalida.GetResultSinSalidas().Single(a => a.sCURPNino == curp).sCveSala);

                var faltas = new AlertBuscarFaltasCmd(new AsistenciaExtendedDto { iNumFaltasInicial = 1, iNumFaltasFinal = 1000 });
                faltas.Execute();
                // The absent child, admitted 40 days ago with no attendance, has at least one
                // absence in the 1 to 1000 range.
                Assert.True(faltas.GetResultSinSalidas().Single(a => a.sCURPNino == ausente).iNumFaltas > 0);

                // Attendance in block: refused while the month is closed, registered once it is open.
                Sql("insert into bitacoraenvios (Fecha_Envio, MesInfo, TipoDocumento, Folio, Estatus) values (now(), '203103', 'TZ', '" + curp + "', 1)");
                var bloque = new List<AsistenciaExtendedDto> { Movimiento(curp, cerrado, "07:00:00") };
                Assert.Contains("El mes se encuentra cerrado", Mensajes(new CtrlPobGuardarAsistenciaBloqueCmd(bloque, false).Execute()));
                Sql("delete from bitacoraenvios where Folio = '" + curp + "'");
                // The same block is accepted once the row is gone, and the day then shows the
                // entry as movement 1.
                Assert.Empty(new CtrlPobGuardarAsistenciaBloqueCmd(bloque, false).Execute());
                Assert.Equal(1, Consulta(curp, cerrado).iSecEntrada);

                // Born four years ago less ten days, the child turns four in ten days, so the
                // result is 10.
                var cuatroAnios = new CtrlPobDiasFaltantesParaCumplir4AniosCmd(hoy.AddYears(-4).AddDays(10));
                cuatroAnios.Execute();
                Assert.Equal(10, cuatroAnios.GetResult());
            }
            finally
            {
                // Repeats the delete in case an assertion failed before the row was removed.
                Sql("delete from bitacoraenvios where Folio = '" + curp + "'");
                Borra(curp);
                Borra(ausente);
            }
        }

        [Fact]
        public void Justificacion_LosDiasConAsistenciaNoSeJustificanYNoSeBorraAntesDeUnaAsistencia()
        {
            DateTime lunes = new DateTime(2031, 4, 7);
            // Admitted on 2031-04-01, before the justified span.
            string curp = Nino(new DateTime(2029, 1, 10), new DateTime(2031, 4, 1));
            try
            {
                // The attendance falls on Tuesday, inside the Monday to Wednesday span.
                Registra(curp, lunes.AddDays(1), "08:00:00");
                Func<CtrlPobAgregarJustificacionCmd> justifica = () =>
                {
                    var cmd = new CtrlPobAgregarJustificacionCmd(new JustificacionExtendedDto
                    {
                        sCURPNino = curp, dFecha = lunes, dFechaHasta = lunes.AddDays(2), bRegistrada = true, sObservaciones = "ENFERMEDAD"
                    });
                    var errores = cmd.Execute();
                    Assert.True(errores.Count == 0, Mensajes(errores));
                    return cmd;
                };

                var primera = justifica();
                // Tuesday is reported back as a day with attendance, and only Monday and Wednesday
                // are justified.
                Assert.Equal(new[] { lunes.AddDays(1) }, primera.GetResultAsistencias().Select(a => a.dFecha.Value));
                Assert.Equal(new[] { lunes, lunes.AddDays(2) }, primera.GetResultExitoJustificaciones().Select(j => j.dFecha.Value));
                var segunda = justifica();
                // The same request again justifies nothing new and returns the two justifications
                // already stored.
                Assert.Empty(segunda.GetResultExitoJustificaciones());
                Assert.Equal(2, segunda.GetResultJustificaciones().Count);

                Func<DateTime, string> elimina = dia => Mensajes(new CtrlPobEliminarJustificacionCmd(
                    new JustificacionDto { sCURPNino = curp, dFecha = dia, sMesIngreso = Mes(dia) }).Execute());
                // Monday's justification cannot be deleted because Tuesday's attendance follows
                // it; Wednesday has none after it, so its delete gives no messages.
                Assert.Contains("hay una asistencia posterior", elimina(lunes));
                Assert.Equal("", elimina(lunes.AddDays(2)));
                // Justifying the span again recreates only Wednesday.
                Assert.Single(justifica().GetResultExitoJustificaciones());
            }
            finally
            {
                Borra(curp);
            }
        }
    }
}
