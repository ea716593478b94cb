/*
 * Exercises the staff commands against a live database: adding a record with its study and
 * language rows, refusing duplicates, modifying, withdrawal and re-hire, fingerprints, attendance
 * marks and the CURP change. The constructor clears PRUIPE rows from eight staff tables once per
 * run, behind a static flag and a lock. Persona builds the record, Alta runs the add command and
 * returns its error descriptions, Detalle loads the details and Marca records one attendance mark.
 * Each test uses its own CURP and NSS, so tests do not share rows. Bd runs parameterised SQL and
 * counts on fresh connections, for setup and for checks the commands cannot show.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using BELDETOR.Command.ControlPoblacion;
using BELDETOR.Command.Inscripcion;
using BELDETOR.Command.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using CSharp.Tests.DbAcceso;
using Microsoft.VisualBasic;
using Xunit;

namespace CSharp.Tests.DbEvaluacionPersonal
{
    /// <summary>
    /// The staff jobs through the commands, against the SQL Server stand-in and the database built
    /// from database/: the record with its details, the duplicate check, withdrawal and re-hire,
    /// attendance by fingerprint and in block, and the CURP change. The CURPs PRUIPE… belong to these
    /// tests only.
    /// </summary>
    public class PersonalTests
    {
        static readonly object candado = new object();
        static bool preparado;

        public PersonalTests()
        {
            ConexionBd.Asegura();
            lock (candado)
            {
                // xUnit makes one instance per test, so only the first instance clears rows left
                // by earlier runs; a failure here leaves the flag unset for the next instance to
                // retry.
                if (!preparado)
                    foreach (string tabla in new[] { "tbl_personal", "tbl_personalbaja", "tbl_personalingreso", "tbl_personalsala",
                                                     "tbl_personaldatosacademicos", "tbl_personalidiomas", "tbl_indicadorpersonal", "tbl_personalhuella" })
                        Bd.Sql("delete from " + tabla + " where cCurp like 'PRUIPE%'");
                preparado = true;
            }
        }

        static PersonalDto Persona(string curp, string nss, string sala = null)
        {
            // The second surname is the CURP's last four characters, 01AA for PRUIPE0000000001AA,
            // so the CURP needs at least 14 characters; shift T9 is what the block attendance
            // search filters on.
            return new PersonalDto
            {
                sCurp = curp, sNss = nss, sNombre = "ANA", sApellidoPaterno = "PRUEBA", sApellidoMaterno = curp.Substring(14),
                sCveEstadoCivil = "S", siCveEstadoContrato = 1, siCveCategoria = 30, sCveNumeroSala = sala, sCveTurno = "T9"
            };
        }

        static List<string> Alta(PersonalDto persona, params PersonalDatosAcademicosExtendedDto[] escuela)
        {
            // Every new record carries one language row; iAccionRegistro 1 marks rows to add, and
            // the tests use 2 to drop a row and 3 to update one.
            var idioma = new PersonalIdiomasExtendedDto
            {
                iAccionRegistro = 1, sCurp = persona.sCurp, siCveIdioma = 1, sCentroEstudios = "CENTRO", siHablado = 80,
                siEscrito = 70, siComprension = 90, siLectura = 60
            };
            // Runs the add command with the given study rows and empty complementary and
            // experience lists, and returns each error's Description; an empty list means success.
            return new PersonalAceptarAgregarCmd(persona, escuela.ToList(), new List<PersonalDatosComplementariosExtendedDto>(),
                new List<PersonalExperienciaProfesionalExtendedDto>(), new List<PersonalIdiomasExtendedDto> { idioma }).Execute()
                .Select(e => e.Description).ToList();
        }

        static PersonalBuscarPersonalDetalleCmd Detalle(string curp)
        {
            // Executes at once; callers read the general data, studies and languages from the
            // returned command.
            var cmd = new PersonalBuscarPersonalDetalleCmd(new PersonalDto { sCurp = curp });
            cmd.Execute();
            return cmd;
        }

        [Fact]
        public void Expediente_AltaConDetalles_DuplicadoRechazado_ModificacionQuitaEstudio()
        {
            const string curp = "PRUIPE0000000001AA";
            PersonalDto persona = Persona(curp, "PRU00000101");
            var estudio = new PersonalDatosAcademicosExtendedDto
            {
                iAccionRegistro = 1, sCurp = curp, dPeriodoDesde = new DateTime(2010, 1, 1), dPeriodoHasta = new DateTime(2014, 6, 30),
                sCarrera = "PEDAGOGIA", sInstitucion = "UNIVERSIDAD", siCveTipoDocumento = 1
            };
            Assert.Empty(Alta(persona, estudio));

            PersonalBuscarPersonalDetalleCmd detalle = Detalle(curp);
            // A new record starts with status 1 and today's hire date.
            Assert.Equal((short)1, detalle.GetResultDatosGenerales().siEstatus);
            Assert.Equal(DateTime.Today, detalle.GetResultDatosGenerales().dFechaAlta);
            Assert.Equal("PEDAGOGIA", detalle.GetResultDatosAcademicos().Single().sCarrera);
            Assert.Equal((short)80, detalle.GetResultIdiomas().Single().siHablado);

            // The same CURP, or another person with the same NSS, is refused before anything is written.
            Assert.Contains(Alta(persona), e => e.Contains(curp));
            Assert.Contains(Alta(Persona("PRUIPE0000000009AA", "PRU00000101")), e => e.Contains("PRU00000101"));
            // The refused NSS duplicate left no row behind.
            Assert.Equal(0, Bd.Cuenta("select count(*) from tbl_personal where cCurp = 'PRUIPE0000000009AA'"));

            PersonalDatosAcademicosExtendedDto guardado = detalle.GetResultDatosAcademicos().Single();
            // Action 2 on the saved study row removes it during the modification.
            guardado.iAccionRegistro = 2;
            // The modification is sent with status 1, and the record still reads 1 afterwards.
            persona.siEstatus = 1;
            persona.sObservaciones = "MODIFICADO";
            Assert.Empty(new PersonalAceptarModificarCmd(persona, new List<PersonalDatosAcademicosExtendedDto> { guardado },
                new List<PersonalDatosComplementariosExtendedDto>(), new List<PersonalExperienciaProfesionalExtendedDto>(),
                new List<PersonalIdiomasExtendedDto>()).Execute());
            detalle = Detalle(curp);
            Assert.Equal("MODIFICADO", detalle.GetResultDatosGenerales().sObservaciones);
            Assert.Equal((short)1, detalle.GetResultDatosGenerales().siEstatus);
            Assert.Empty(detalle.GetResultDatosAcademicos());
        }

        [Fact]
        public void Modificacion_EstudioConClaveMayorA255_SeActualiza()
        {
            const string curp = "PRUIPE0000000010AA";
            // The unit already holds some 300 study records, so the new one's key does not fit in a byte.
            Bd.Sql("select setval(pg_get_serial_sequence('tbl_personaldatosacademicos', 'icvedatoacademico'), " +
                   "greatest(300, (select coalesce(max(iCveDatoAcademico), 0) from tbl_personaldatosacademicos)))");
            PersonalDto persona = Persona(curp, "PRU00000110");
            var estudio = new PersonalDatosAcademicosExtendedDto
            {
                iAccionRegistro = 1, sCurp = curp, dPeriodoDesde = new DateTime(2010, 1, 1), dPeriodoHasta = new DateTime(2014, 6, 30),
                sCarrera = "PEDAGOGIA", sInstitucion = "UNIVERSIDAD", siCveTipoDocumento = 1
            };
            Assert.Empty(Alta(persona, estudio));

            PersonalDatosAcademicosExtendedDto guardado = Detalle(curp).GetResultDatosAcademicos().Single();
            // Confirms that the key really is above 255 before the update with action 3 is tried.
            Assert.True(guardado.iCveDatoAcademico > 255);
            guardado.iAccionRegistro = 3;
            guardado.sCarrera = "PSICOLOGIA";
            persona.siEstatus = 1;
            Assert.Empty(new PersonalAceptarModificarCmd(persona, new List<PersonalDatosAcademicosExtendedDto> { guardado },
                new List<PersonalDatosComplementariosExtendedDto>(), new List<PersonalExperienciaProfesionalExtendedDto>(),
                new List<PersonalIdiomasExtendedDto>()).Execute());
            Assert.Equal("PSICOLOGIA", Detalle(curp).GetResultDatosAcademicos().Single().sCarrera);
        }

        [Fact]
        public void BajaYReingreso_SalaCerradaReporteDeBajasYHuellaRechazada()
        {
            const string curp = "PRUIPE0000000002AA";
            // Hired into room T93, so the withdrawal has a room assignment to close.
            PersonalDto persona = Persona(curp, "PRU00000102", "T93");
            Assert.Empty(Alta(persona));

            // The withdrawal lists the person among withdrawals and closes the room assignment by
            // setting its end date.
            Assert.Empty(new PersonalAceptarEliminarCmd(persona).Execute());
            var bajas = new PersonalBuscarPersonalBajaCmd(new PersonalExtendedDto());
            bajas.Execute();
            Assert.Contains(bajas.GetResultPersonalBaja(), p => p.sCurp == curp);
            Assert.Equal(1, Bd.Cuenta("select count(*) from tbl_personalsala where cCurp = '" + curp + "' and dFechaFin is not null"));
            // The monthly report takes the month as two digits and the year as four.
            var reporte = new PersonalBuscarBajasCmd(new PersonalExtendedDto { sMes = DateTime.Today.ToString("MM"), sAnio = DateTime.Today.ToString("yyyy") });
            reporte.Execute();
            Assert.Equal(DateTime.Today, reporte.GetResultBajasPersonal().Single(p => p.sCurp == curp).dFechaBaja);

            var huella = new PersonalValidarIndicadorHuellaCmd(new PersonalDto { sCurp = curp });
            huella.Execute();
            // The fingerprint check for a withdrawn person returns this message.
            Assert.Equal("El personal esta dado de baja", huella.GetResultMensaje());

            // Re-hire brings the person back to the active search and out of the withdrawal list.
            Assert.Empty(new PersonalAceptarActivarCmd(persona).Execute());
            var activos = new PersonalBuscarPersonalCurpCmd(new PersonalDto { sCurp = curp });
            activos.Execute();
            Assert.Single(activos.GetResultPersonal());
            bajas.Execute();
            // Falls back to an empty list in case the search yields null.
            Assert.DoesNotContain(bajas.GetResultPersonalBaja() ?? new List<PersonalExtendedDto>(), p => p.sCurp == curp);
            // One entry row for the hire and one for the re-hire.
            Assert.Equal(2, Bd.Cuenta("select count(*) from tbl_personalingreso where cCurp = '" + curp + "'"));
        }

        [Fact]
        public void Modificacion_SinSala_CierraLaSalaYNoAbreOtraVacia()
        {
            const string curp = "PRUIPE0000000008AA";
            PersonalDto persona = Persona(curp, "PRU00000108", "T93");
            Assert.Empty(Alta(persona));

            // The form sends a room left unselected as "" (CStr of no value).
            persona.sCveNumeroSala = "";
            persona.siEstatus = 1;
            Assert.Empty(new PersonalAceptarModificarCmd(persona, new List<PersonalDatosAcademicosExtendedDto>(),
                new List<PersonalDatosComplementariosExtendedDto>(), new List<PersonalExperienciaProfesionalExtendedDto>(),
                new List<PersonalIdiomasExtendedDto>()).Execute());
            // Exactly one assignment row exists and it is closed: the empty room closed T93 and
            // opened none.
            Assert.Equal(1, Bd.Cuenta("select count(*) from tbl_personalsala where cCurp = '" + curp + "'"));
            Assert.Equal(0, Bd.Cuenta("select count(*) from tbl_personalsala where cCurp = '" + curp + "' and dFechaFin is null"));
        }

        [Fact]
        public void Huella_SeRegistraUnaVezPorDedo_SeComparaYSeQuita()
        {
            const string curp = "PRUIPE0000000007AA";
            Assert.Empty(Alta(Persona(curp, "PRU00000107")));
            var huella = new PersonalHuellaDigitalExtendedDto
            {
                iAccionRegistro = 1, sCurp = curp, bHuella = new byte[] { 1, 2, 3, 4 }, dFechaRegistro = DateTime.Today, icveMano = 1, icveDedo = 2, siEstatus = 1
            };
            // The first registration of this hand and finger succeeds; the identical second one
            // returns errors.
            Assert.Empty(new PersonalGestionHuellaDigitalCmd(huella).Execute());
            Assert.NotEmpty(new PersonalGestionHuellaDigitalCmd(huella).Execute());

            var existe = new PersonalExisteHuellaDigitalCmd(huella);
            existe.Execute();
            // The existence check and the full list both see the stored bytes.
            Assert.True(existe.GetResultPersonalExisteHuella());
            var todas = new PersonalObtenerHuellasCmd(new PersonalHuellaDigitalExtendedDto());
            todas.Execute();
            Assert.Equal(new byte[] { 1, 2, 3, 4 }, todas.GetResultHuella().Single(h => h.sCurp == curp).bHuella);

            // Action 2 removes the fingerprint, and re-running the same existence command then
            // reports false.
            huella.iAccionRegistro = 2;
            Assert.Empty(new PersonalGestionHuellaDigitalCmd(huella).Execute());
            existe.Execute();
            Assert.False(existe.GetResultPersonalExisteHuella());
        }

        static long Marca(string curp, string hora)
        {
            // Records one mark for today at the given time, logged in the bitacora under user
            // admin.
            var cmd = new PersonalRegistrarIndicadorCmd(new IndicadorPersonalDto { sCurp = curp, dFecha = DateTime.Today, sHora = hora },
                new BitacoraDto { sNombreUsuario = "admin", sTipo = "I", sDescripcion = "Asistencia " + curp, dFecha = DateTime.Now });
            // Answers every prompt the command raises with 1 through the ref argument, so it runs
            // without a dialog.
            cmd.MandaMensaje += (string m, bool t, MsgBoxStyle o, ref int respuesta) => respuesta = 1;
            cmd.Execute();
            // The count of marks for the day: 1 after the entry, 2 after the exit.
            return cmd.GetResultAsistencias();
        }

        [Fact]
        public void Asistencia_PorHuellaEntradaYSalida_VistaEnBloque()
        {
            const string curp = "PRUIPE0000000003AA";
            Assert.Empty(Alta(Persona(curp, "PRU00000103")));
            Assert.Equal(1, Marca(curp, "08:00"));
            Assert.Equal(2, Marca(curp, "15:00"));

            var huella = new PersonalValidarIndicadorHuellaCmd(new PersonalDto { sCurp = curp });
            huella.Execute();
            // The fingerprint check reports the latest mark, and its total is asserted only to be
            // at least two.
            Assert.Equal("15:00", huella.GetResultIndicador().sHora);
            Assert.True(huella.GetResultTotalES() >= 2);

            // The block view for today and shift T9 pairs the two marks into one row, as entry and
            // exit.
            var bloque = new PersonalBuscarIndicadoresCmd(new IndicadorPersonalExtendedDto { dFecha = DateTime.Today, sCveTurno = "T9" });
            Assert.Empty(bloque.Execute());
            IndicadorPersonalExtendedDto fila = bloque.GetResult().Single(i => i.sCurp == curp);
            Assert.Equal("08:00", fila.sHoraEntrada);
            Assert.Equal("15:00", fila.sHoraSalida);

            var reporte = new PersonalGeneraReporteIndPersCmd(new IndicadorPersonalExtendedDto { sMesConsulta = DateTime.Today.ToString("yyyyMM") });
            reporte.Execute();
            // Today's entry in this month's report is classed as type 1.
            Assert.Equal("1", reporte.GetReporteIndicadoresPersonal().Single(r => r.sCurp == curp && r.dDia == DateTime.Today).sTipoAsistencia);

            // A day in the calendar of non-working days takes no attendance.
            Bd.Sql("insert into dianolaborable (FechaProgramada, Descripcion) values (@p0, 'PRUEBA')", DateTime.Today.AddYears(-30));
            // The day is thirty years back, and the finally block removes it even if the check
            // fails.
            try
            {
                // On a non-working day the block search returns errors instead of rows.
                Assert.NotEmpty(new PersonalBuscarIndicadoresCmd(new IndicadorPersonalExtendedDto { dFecha = DateTime.Today.AddYears(-30) }).Execute());
            }
            finally { Bd.Sql("delete from dianolaborable where FechaProgramada = @p0", DateTime.Today.AddYears(-30)); }
        }

        [Fact]
        public void CambioDeCurp_LlevaSusDatos_YNoTomaUnaCurpOcupada()
        {
            const string vieja = "PRUIPE0000000004AA", nueva = "PRUIPE0000000005AA", ocupada = "PRUIPE0000000006AA";
            Assert.Empty(Alta(Persona(vieja, "PRU00000104")));
            Assert.Empty(Alta(Persona(ocupada, "PRU00000106")));
            Marca(vieja, "08:00");

            // The change moves the record, the languages and the attendance to the new CURP, and
            // the old CURP no longer has general data.
            Assert.Empty(new PersonalCambiarCURPCmd(new PersonalExtendedDto { sCurp = vieja, sCURPPersonal = nueva }).Execute());
            Assert.Null(Detalle(vieja).GetResultDatosGenerales());
            Assert.Single(Detalle(nueva).GetResultIdiomas());
            Assert.Equal(1, Bd.Cuenta("select count(*) from tbl_indicadorpersonal where cCurp = '" + nueva + "'"));

            // A CURP already held by another record is refused, and the record stays under nueva.
            Assert.NotEmpty(new PersonalCambiarCURPCmd(new PersonalExtendedDto { sCurp = nueva, sCURPPersonal = ocupada }).Execute());
            Assert.NotNull(Detalle(nueva).GetResultDatosGenerales());
        }
    }

    /// <summary>SQL written directly for what reaches a unit from central or from other jobs.</summary>
    static class Bd
    {
        /// <summary>
        /// A new connection on each call; the port comes from the environment, and is 1433 when
        /// unset or empty.
        /// </summary>
        static SqlConnection Conexion()
        {
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            return new SqlConnection("Data Source=127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto)
                                     + ";Initial Catalog=BDSIAG;User ID=sa;Password=sa");
        }

        /// <summary>A SQL text with its values as @p0, @p1 ...</summary>
        public static void Sql(string texto, params object[] valores)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                // Parameters are named @p0, @p1 and so on in argument order; AddWithValue takes
                // each SQL type from the value's .NET type, so the callers' short casts send
                // smallint values.
                for (int i = 0; i < valores.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valores[i]);
                con.Open();
                cmd.ExecuteNonQuery();
            }
        }

        public static long Cuenta(string texto)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                con.Open();
                // Converts the first column of the first row to long; a count query always yields
                // one row.
                return Convert.ToInt64(cmd.ExecuteScalar());
            }
        }
    }
}
