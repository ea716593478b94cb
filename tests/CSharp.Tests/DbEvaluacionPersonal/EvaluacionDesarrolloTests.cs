/*
 * Exercises the development-evaluation commands end to end: scheduling, loading and capturing
 * answers, editing them, per-area percentages, deleting an applied evaluation and capturing the
 * next one ahead of time. The constructor runs Prepara once per test run, behind a static flag and
 * a lock. Prepara removes PRUEVD children and exam PRUEX1 left by earlier runs, inserts missing
 * catalogue rows and rebuilds the exam with three questions in two areas. Each test uses its own
 * CURP, sets the child up with NinoProgramado and drives the commands through Carga, Captura and
 * Calcula. Children are not removed at the end; the next run's Prepara removes them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Command.EvDesarrollo;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Dto.EvDesarrollo;
using CSharp.Tests.DbAcceso;
using Xunit;

namespace CSharp.Tests.DbEvaluacionPersonal
{
    /// <summary>
    /// The development-evaluation jobs through the commands, against the SQL Server stand-in and the
    /// database built from database/: schedule, capture and its edit, calculation, delete (which
    /// schedules the evaluation again) and the advanced capture. The evaluation catalogues, which
    /// reach a unit from central, and the children and their room (T95), which come from enrolment,
    /// are written directly; exam PRUEX1 and the CURPs PRUEVD… belong to these tests only.
    /// </summary>
    public class EvaluacionDesarrolloTests
    {
        const string Examen = "PRUEX1";
        /// <summary>
        /// xUnit builds a new instance for each test, so the static flag checked under this lock
        /// limits cleanup and seeding to the first instance.
        /// </summary>
        static readonly object candado = new object();
        static bool preparado;

        public EvaluacionDesarrolloTests()
        {
            ConexionBd.Asegura();
            lock (candado)
            {
                // If Prepara throws, the flag stays false and the next instance tries again.
                if (!preparado) Prepara();
                preparado = true;
            }
        }

        static void Prepara()
        {
            // Deletes run in this order: the children's answers, their schedule, their room and
            // the children themselves, then the questions before their exam, ahead of re-inserting
            // them.
            Bd.Sql("delete from tbl_evdrespuestaexamen where cCURPNino like 'PRUEVD%'");
            Bd.Sql("delete from tbl_evdprogramacionninoexamen where cCURPNino like 'PRUEVD%'");
            Bd.Sql("delete from salasnino where CURPNino like 'PRUEVD%'");
            Bd.Sql("delete from ninos where CURPNino like 'PRUEVD%'");
            Bd.Sql("delete from tbl_evdpregunta where cCveExamen = @p0", Examen);
            Bd.Sql("delete from tbl_evdexamen where cCveExamen = @p0", Examen);
            // Evaluation types 1, 2, 3 and 6 are added only when missing; the cast sends smallint
            // keys.
            foreach (var t in new[] { Tuple.Create(1, "INICIAL"), Tuple.Create(2, "INTERMEDIA"), Tuple.Create(3, "FINAL"), Tuple.Create(6, "POR MADUREZ") })
                Bd.Sql("insert into tbl_evdtipoevaluacion (iCveTipoEvaluacion, cDsTipoEvaluacion) select @p0, @p1 " +
                       "where not exists (select 1 from tbl_evdtipoevaluacion where iCveTipoEvaluacion = @p0)", (short)t.Item1, t.Item2);
            // The answer values are S 2, A 1 and N 0. The asserted percentages match each area's
            // total over twice its question count: S,S in the motor area gives 4/4 = 100, N alone
            // in language gives 0/2 = 0, and A gives 1/2 = 50.
            foreach (var r in new[] { Tuple.Create("S", "SI", 2m), Tuple.Create("A", "A VECES", 1m), Tuple.Create("N", "NO", 0m) })
                Bd.Sql("insert into tbl_evdrespuesta (cCveRespuesta, cDsRespuesta, nValorRespuesta) select @p0, @p1, @p2 " +
                       "where not exists (select 1 from tbl_evdrespuesta where cCveRespuesta = @p0)", r.Item1, r.Item2, r.Item3);
            foreach (var a in new[] { Tuple.Create("TA1", "PRUEBA MOTRIZ"), Tuple.Create("TA2", "PRUEBA LENGUAJE") })
                Bd.Sql("insert into tbl_evdarea (cCveArea, cDsArea) select @p0, @p1 where not exists (select 1 from tbl_evdarea where cCveArea = @p0)",
                       a.Item1, a.Item2);
            // The exam covers room T95 for ages 0 to 23 months, so the six-month-old children from
            // NinoProgramado fall within it.
            Bd.Sql("insert into tbl_evdexamen (cCveExamen, cDsExamen, cCveNumeroSala, iMesInicial, iMesFinal) values (@p0, 'EXAMEN DE PRUEBA', 'T95', 0, 23)", Examen);
            // Two questions in area TA1 and one in TA2, so each area yields its own percentage.
            Bd.Sql("insert into tbl_evdpregunta (cCveExamen, cCvePregunta, cCveArea, cDsPregunta) values " +
                   "(@p0, 'P1', 'TA1', 'GATEA'), (@p0, 'P2', 'TA1', 'SE SIENTA'), (@p0, 'P3', 'TA2', 'BALBUCEA')", Examen);
        }

        /// <summary>An enrolled child of six months in room T95 since this month, with its evaluations scheduled.</summary>
        static void NinoProgramado(string curp)
        {
            // Born six months ago, with status 3; the room row places the child in T95 from this
            // month.
            Bd.Sql("insert into ninos (CURPNino, ApellidoPaterno, ApellidoMaterno, Nombre, FechaNacimiento, CveEstatus) " +
                   "values (@p0, 'PRUEBA', 'EVALUACION', 'NINO', @p1, 3)", curp, DateTime.Today.AddMonths(-6));
            Bd.Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, FechaRegistro) values (@p0, @p1, '01', 'T95', @p2)",
                   curp, DateTime.Today.ToString("yyyyMM"), DateTime.Today);
            // Scheduling must report no errors; the tests then find three pending evaluations for
            // the child.
            Assert.Empty(new EvDProgramaEvaluacionCmd(new EvDProgramacionNinoExamenDto { sCURPNino = curp }).Execute());
        }

        static List<CargaCapturaEvaluacionDto> Carga(string curp, out bool adelantada)
        {
            // Loads the questions of the evaluation due now; the out flag tells whether it is
            // being captured ahead of its schedule.
            var cmd = new EvDCargaDatosCapturaCmd(new CargaCapturaEvaluacionDto { sCURPNino = curp });
            Assert.Empty(cmd.Execute());
            adelantada = cmd.GetEvaluacionAdelantada();
            return cmd.GetResult();
        }

        /// <summary>Captures the answers (question, answer pairs) of the evaluation the capture screen loaded.</summary>
        static void Captura(CargaCapturaEvaluacionDto evaluacion, bool adelantada, params string[] respuestas)
        {
            var lista = new List<EvDRespuestaExamenDto>();
            // respuestas holds question and answer pairs, so it needs an even length; each answer
            // takes its consecutive, exam and type from the loaded row.
            for (int i = 0; i < respuestas.Length; i += 2)
                lista.Add(new EvDRespuestaExamenDto
                {
                    iConsecutivo = (short)evaluacion.iConsecutivo, sCveExamen = evaluacion.sCveExamen, sCURPNino = evaluacion.sCURPNino,
                    sCvePregunta = respuestas[i], sCveRespuesta = respuestas[i + 1], iCveTipoEvaluacion = (short)evaluacion.iCveTipoEvaluacion,
                    bActivo = true
                });
            // The schedule entry sent with the answers carries the advanced flag; the last test
            // shows an advanced capture turning into a type 6 evaluation.
            var programada = new EvDProgramacionNinoExamenExtendedDto
            {
                iConsecutivo = (short)evaluacion.iConsecutivo, sCveExamen = evaluacion.sCveExamen, sCURPNino = evaluacion.sCURPNino,
                iCveTipoEvaluacion = (short)evaluacion.iCveTipoEvaluacion, bEvaluacionAdelantada = adelantada
            };
            Assert.Empty(new EvDInsertaRespuestaExamenCmd(lista, programada).Execute());
        }

        static Dictionary<string, decimal> Calcula(string curp, int tipo)
        {
            // Always asks for consecutive 1 and maps each area description to its percentage;
            // ToDictionary throws if two areas share a description.
            var cmd = new EvDCalculaEvaluacionCmd(new CargaCapturaEvaluacionDto { iConsecutivo = 1, sCveExamen = Examen, sCURPNino = curp, iCveTipoEvaluacion = tipo });
            Assert.Empty(cmd.Execute());
            return cmd.GetResultCalculaEvaluacion().ToDictionary(a => a.sDsArea, a => a.fPorcentaje);
        }

        [Fact]
        public void Programacion_CapturaEdicionYCalculoPorArea()
        {
            const string curp = "PRUEVD000000000001";
            NinoProgramado(curp);
            // After a second scheduling call there are still three pending rows, so the repeat
            // adds none.
            Assert.Empty(new EvDProgramaEvaluacionCmd(new EvDProgramacionNinoExamenDto { sCURPNino = curp }).Execute());
            Assert.Equal(3, Bd.Cuenta("select count(*) from tbl_evdprogramacionninoexamen where cCURPNino = '" + curp + "' and lAplicado = 0"));

            bool adelantada;
            List<CargaCapturaEvaluacionDto> preguntas = Carga(curp, out adelantada);
            Assert.False(adelantada);
            // The questions come in key order, and all of them belong to the initial evaluation,
            // type 1.
            Assert.Equal(new[] { "P1", "P2", "P3" }, preguntas.Select(p => p.sCvePregunta));
            Assert.All(preguntas, p => Assert.Equal(1, p.iCveTipoEvaluacion));

            // Every answer is tied to the evaluation of the first loaded row.
            Captura(preguntas[0], false, "P1", "S", "P2", "S", "P3", "N");
            Dictionary<string, decimal> areas = Calcula(curp, 1);
            Assert.Equal(100m, areas["PRUEBA MOTRIZ"]);
            Assert.Equal(0m, areas["PRUEBA LENGUAJE"]);

            // Until the month closes the captured evaluation is loaded again and its answers are edited.
            preguntas = Carga(curp, out adelantada);
            // The reloaded rows carry the saved answer code, here N for P3.
            Assert.Equal("N", preguntas.Single(p => p.sCvePregunta == "P3").sCveRespuestaCve);
            // Changing P3 to A (value 1) gives the language area 1/2 = 50.
            Captura(preguntas[0], false, "P1", "S", "P2", "S", "P3", "A");
            Assert.Equal(50m, Calcula(curp, 1)["PRUEBA LENGUAJE"]);
        }

        [Fact]
        public void Eliminacion_InactivaRespuestas_ApareceEnElReporte_YSeReprograma()
        {
            const string curp = "PRUEVD000000000002";
            NinoProgramado(curp);
            bool adelantada;
            Captura(Carga(curp, out adelantada)[0], false, "P1", "S", "P2", "S", "P3", "S");

            // The evaluation applied today is the only one offered for deletion.
            var buscar = new EvDBuscarEvaluacionesEliminarCmd(new EvDProgramacionNinoExamenDto { sCURPNino = curp });
            Assert.Empty(buscar.Execute());
            EvDProgramacionNinoExamenExtendedDto aplicada = buscar.GetResult().Single();
            Assert.Equal(DateTime.Today, aplicada.dFechaAplicacion.Value.Date);
            // The fields are copied from the row that was found, with bAplicado 3 and the
            // observation that marks the deletion.
            Assert.Empty(new EvDEliminarEvaluacionCmd(new EvDProgramacionNinoExamenDto
            {
                sCURPNino = curp, sCveExamen = aplicada.sCveExamen, dProgarmadoDel = aplicada.dProgarmadoDel, dProgramadoAl = aplicada.dProgramadoAl,
                iCveTipoEvaluacion = aplicada.iCveTipoEvaluacion, iConsecutivo = aplicada.iConsecutivo, dFechaAplicacion = aplicada.dFechaAplicacion,
                bAplicado = 3, sObservacionEliminada = "CAPTURA EQUIVOCADA"
            }).Execute());

            // The report is searched by the year and month of the evaluation's scheduled end.
            var reporte = new EvDReporteEvaluacionesEliminadasCmd(new EvDProgramacionNinoExamenExtendedDto
            {
                tiAnio = (short)aplicada.dProgramadoAl.Value.Year, siMes = (short)aplicada.dProgramadoAl.Value.Month
            });
            reporte.Execute();
            Assert.Equal("CAPTURA EQUIVOCADA", reporte.GetResult().Single(r => r.sCURPNino == curp).sObservacionEliminada);
            // No active answers remain for the child after the deletion.
            Assert.Equal(0, Bd.Cuenta("select count(*) from tbl_evdrespuestaexamen where cCURPNino = '" + curp + "' and lActivo"));

            // The same evaluation is scheduled again, under the next consecutive number, with no answers.
            List<CargaCapturaEvaluacionDto> otra = Carga(curp, out adelantada);
            Assert.All(otra, p => Assert.Equal(2, p.iConsecutivo));
            Assert.All(otra, p => Assert.True(string.IsNullOrEmpty(p.sCveRespuestaCve)));
        }

        [Fact]
        public void DosEvaluacionesVigentes_SeOfrecenParaElegirYSeCapturaLaPrimera()
        {
            const string curp = "PRUEVD000000000004";
            NinoProgramado(curp);
            // With the default schedule only one evaluation is current, so no overlap is offered.
            var empalmadas = new EvDCargaEvaluacionesEmpalmadasCmd(new CargaEvaluacionesEmpalmadasDto { sCURPNino = curp });
            Assert.Empty(empalmadas.Execute());
            Assert.Empty(empalmadas.GetResult());

            // Moving the intermediate evaluation's start to today makes it overlap the initial
            // one; the same command is run again to re-read.
            Bd.Sql("update tbl_evdprogramacionninoexamen set dProgramadoDel = @p1 where cCURPNino = @p0 and iCveTipoEvaluacion = 2", curp, DateTime.Today);
            empalmadas.Execute();
            Assert.Equal(new[] { 1, 2 }, empalmadas.GetResult().Select(e => e.iCveTipoEvaluacion).OrderBy(t => t));
            bool adelantada;
            // Plain loading still takes the first of the two, type 1.
            Assert.All(Carga(curp, out adelantada), p => Assert.Equal(1, p.iCveTipoEvaluacion));
        }

        [Fact]
        public void SinEvaluacionVigente_LaSiguienteSeCapturaAdelantadaPorMadurez()
        {
            const string curp = "PRUEVD000000000003";
            NinoProgramado(curp);
            // The initial evaluation is already closed: nothing is due today.
            Bd.Sql("update tbl_evdprogramacionninoexamen set lAplicado = 1 where cCURPNino = @p0 and iCveTipoEvaluacion = 1", curp);

            bool adelantada;
            // With nothing due, loading offers the next evaluation, type 2, flagged as advanced.
            List<CargaCapturaEvaluacionDto> siguiente = Carga(curp, out adelantada);
            Assert.True(adelantada);
            Assert.Equal(2, siguiente[0].iCveTipoEvaluacion);

            // Capturing it as advanced leaves a type 6 row marked lAplicado 2 and no type 2 row,
            // and its answers are calculated under type 6.
            Captura(siguiente[0], true, "P1", "S", "P2", "S", "P3", "S");
            Assert.Equal(1, Bd.Cuenta("select count(*) from tbl_evdprogramacionninoexamen where cCURPNino = '" + curp + "' and iCveTipoEvaluacion = 6 and lAplicado = 2"));
            Assert.Equal(0, Bd.Cuenta("select count(*) from tbl_evdprogramacionninoexamen where cCURPNino = '" + curp + "' and iCveTipoEvaluacion = 2"));
            Assert.Equal(100m, Calcula(curp, 6)["PRUEBA MOTRIZ"]);
        }
    }
}
