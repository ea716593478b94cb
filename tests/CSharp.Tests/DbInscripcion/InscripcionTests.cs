/*
 * Exercises the enrolment commands against a live database, each test following the same path.
 * Limpia first clears rows left under the test's own CURP and NSS keys, Sql seeds the catalogue or
 * child rows the command needs, and then the command runs. The test checks that the command's
 * returned error list is empty or holds an expected message, then reads the tables back with
 * Valor. Registra builds one complete request so several tests share a single enrolment path.
 * Every test uses its own keys, but all share one database and the current year's folio sequence.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using BELDETOR.Command.Expediente;
using BELDETOR.Command.Inscripcion;
using BELDETOR.Command.Sistema;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using CSharp.Tests.DbAcceso;
using Xunit;

namespace CSharp.Tests.DbInscripcion
{
    /// <summary>
    /// Enrolment through the commands, against the SQL Server stand-in and the database built from
    /// database/: registering a request, the tutor's NSS and the child's CURP changes, authorised
    /// persons and their cards, delivered documents, disabilities and the admission exam. The keys
    /// PRI* (NSS) and PRUINS* (CURP) belong to these tests; the catalogues that reach a unit from
    /// central (modality, documents, disabilities) are written directly.
    /// </summary>
    public class InscripcionTests
    {
        /// <summary>
        /// Read once per test run; Registra stamps requests with it and the folio checks look up
        /// the highest folio of this year.
        /// </summary>
        static readonly short Anio = (short)DateTime.Today.Year;

        public InscripcionTests()
        {
            // xUnit builds a new instance for every test, so this runs before each one; the
            // helpers below open their own connections after it.
            ConexionBd.Asegura();
        }

        static SqlConnection Conexion()
        {
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            // The port comes from an environment variable, with 1433 when it is unset or empty;
            // each call returns a new, unopened connection that the caller disposes.
            return new SqlConnection("Data Source=127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto)
                                     + ";Initial Catalog=BDSIAG;User ID=sa;Password=sa");
        }

        /// <summary>A SQL text with its values as @p0, @p1 ...</summary>
        static void Sql(string texto, params object[] valores)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                // Parameters are named by position, so valores[0] is @p0 and valores[1] is @p1;
                // the SQL text must use exactly those names, and AddWithValue infers each type
                // from the value.
                for (int i = 0; i < valores.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valores[i]);
                con.Open();
                // One connection per statement with no surrounding transaction, so each statement
                // takes effect on its own and a later failure does not undo it.
                cmd.ExecuteNonQuery();
            }
        }

        static object Valor(string texto, params object[] valores)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                for (int i = 0; i < valores.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valores[i]);
                con.Open();
                // ExecuteScalar gives the first column of the first row and null when no row comes
                // back; Convert.ToInt64 turns that null into 0, while a null column arrives as
                // DBNull.
                return cmd.ExecuteScalar();
            }
        }

        /// <summary>Removes what an earlier run left under a child's CURP and a tutor's NSS.</summary>
        static void Limpia(string curp, string nss)
        {
            // The tables keyed by the child are cleared with ninos, the child row itself, last;
            // deleting rows that are not there does nothing, so this also works on a fresh
            // database.
            foreach (string t in new[] { "solicitudes", "credencialresponsable", "credenciales", "ninosresponsable",
                                         "documentosnino", "discapacidadesnino", "examenmedico", "ninos" })
                Sql("delete from " + t + " where CURPNino = @p0", curp);
            // Employer rows for the NSS go before the insured person they refer to.
            Sql("delete from empresaasegurado where NSS = @p0", nss);
            Sql("delete from asegurados where NSS = @p0", nss);
        }

        static System.Collections.Generic.List<string> Registra(string curp, string nss, string modalidad)
        {
            // The tutor's CURP is the NSS without its first three characters after a fixed prefix,
            // so "PRI00000001" gives "PRUTUT00000001" and each test's tutor differs; the child is
            // eight months old and the probable enrolment date is thirty days out.
            var cmd = new InscripcionAceptarAgregarCmd(
                new AseguradoDto { sNSS = nss, sApellidoPaterno = "PRUEBA", sApellidoMaterno = "INSCRIPCION", sNombre = "TUTORA",
                                   sCURP = "PRUTUT" + nss.Substring(3), sGenero = "M", siCveEstatus = 1, iIdCatTipoTutor = 1 },
                new NinoDto { sCURPNino = curp, sApellidoPaterno = "PRUEBA", sApellidoMaterno = "INSCRIPCION", sNombre = "NINO",
                              dFechaNacimiento = DateTime.Today.AddMonths(-8), sNSS = nss, sGenero = "H", siCveEstatus = 1,
                              iNumeroModificacion = 0 },
                new EmpresaAseguradoDto { sNSS = nss, sRegistroPatronal = "RPINS00001", sRazonSocial = "EMPRESA PRUEBA",
                                          sCveModalidad = modalidad },
                new SolicitudDto { siAnio = Anio, sCURPNino = curp, dFechaEmision = DateTime.Today,
                                   dFechaProbableInscripcion = DateTime.Today.AddDays(30), iCveEstatus = 1, bDiscapacidad = false });
            // Execute returns the errors as a collection; their messages are gathered so tests can
            // assert an empty list or search for a phrase, and Cast throws if an item is not an
            // Exception.
            return cmd.Execute().Cast<Exception>().Select(e => e.Message).ToList();
        }

        [Fact]
        public void RegistroDeSolicitud_FolioDelAnioYSolicitudPendienteRechazada()
        {
            // Two children share one tutor NSS, so the second registration reuses an existing
            // tutor.
            const string curp = "PRUINS0000000001RA", otro = "PRUINS0000000002RA", nss = "PRI00000001";
            Limpia(curp, nss);
            Limpia(otro, nss);
            // The modality T1 is recreated so it is valid; ZZ is never inserted, which gives the
            // invalid case further down.
            Sql("delete from modalidadaseguramiento where CveModalidad = 'T1'");
            Sql("insert into modalidadaseguramiento (CveModalidad, Descripcion) values ('T1', 'PRUEBA')");
            // coalesce yields 0 when the year has no request yet, so the first expected folio is
            // 1.
            long anterior = Convert.ToInt64(Valor("select coalesce(max(Folio), 0) from solicitudes where Anio = @p0", Anio));

            Assert.Empty(Registra(curp, nss, "T1"));
            // The new folio must be the previous maximum plus one, which holds only while nothing
            // else creates a request for the year during the test.
            Assert.Equal(anterior + 1, Convert.ToInt64(Valor("select Folio from solicitudes where CURPNino = @p0", curp)));
            Assert.Equal("RPINS00001", Valor("select RegistroPatronal from empresaasegurado where NSS = @p0", nss));

            var lista = new InscripcionBuscarSolicitudPendienteCmd(new SolicitudExtendedDto { iCveEstatus = 1, sCURPNino = curp });
            Assert.Empty(lista.Execute());
            SolicitudPendienteDto pendiente = lista.GetResult().Single();
            Assert.Equal(nss, pendiente.sNSS);
            // The displayed folio ends in the two-digit year and the zero-padded four-digit folio;
            // for example year 2025 and folio 7 give "250007".
            Assert.EndsWith((Anio % 100).ToString("00") + (anterior + 1).ToString("0000"), pendiente.sFolioIxdeVio);

            // The same child again, while its request is still pending, is refused.
            Assert.Contains(Registra(curp, nss, "T1"), e => e.Contains("solicitud pendiente"));
            // The second child with an unknown modality is refused, and the count below proves
            // that no request row was written for it.
            Assert.Contains(Registra(otro, nss, "ZZ"), e => e.Contains("Modalidad inválida"));
            Assert.Equal(0L, Convert.ToInt64(Valor("select count(*) from solicitudes where CURPNino = @p0", otro)));
        }

        [Fact]
        public void CancelacionDeSolicitud_GuardaLoNoEnviadoYPermiteOtraSolicitud()
        {
            const string curp = "PRUINS0000000009CS", nss = "PRI00000009";
            Limpia(curp, nss);
            Sql("delete from modalidadaseguramiento where CveModalidad = 'T2'");
            Sql("insert into modalidadaseguramiento (CveModalidad, Descripcion) values ('T2', 'PRUEBA')");
            Assert.Empty(Registra(curp, nss, "T2"));
            // Converted to decimal because the request DTO carries its folio as dcFolio.
            decimal folio = Convert.ToDecimal(Valor("select Folio from solicitudes where CURPNino = @p0", curp));

            // The cancel sends only the status, the cancellation and the child's status (DTOs started
            // null, as the callers of partial changes do).
            var solicitud = new SolicitudDto();
            solicitud.StartNullDto();
            solicitud.siAnio = Anio;
            solicitud.dcFolio = folio;
            // Status 4 marks the cancellation and is given to the child as well further down.
            solicitud.iCveEstatus = 4;
            solicitud.dFechaCancelacion = DateTime.Today;
            solicitud.iIdMotivoCancelacion = 1;
            solicitud.iCveEstatusAlCancelar = 1;
            var nino = new NinoDto();
            nino.StartNullDto();
            nino.sCURPNino = curp;
            nino.siCveEstatus = 4;
            Assert.Empty(new InscripcionCambiarEstatusSolicitudCmd(solicitud, nino,
                new BitacoraDto { sNombreUsuario = "admin", sTipo = "SOLICITUD", sDescripcion = "CANCELA", dFecha = DateTime.Now },
                null, null).Execute());
            Assert.Equal(4, Convert.ToInt32(Valor("select CveEstatus from solicitudes where CURPNino = @p0", curp)));
            // The probable date is still the one Registra wrote, which shows that the fields left
            // null were not written.
            Assert.Equal(DateTime.Today.AddDays(30),
                         Convert.ToDateTime(Valor("select FechaProbableInscripcion from solicitudes where CURPNino = @p0", curp)));
            Assert.Equal("NINO", Valor("select Nombre from ninos where CURPNino = @p0 and CveEstatus = 4", curp));

            // A cancelled request no longer bars a new one.
            Assert.Empty(Registra(curp, nss, "T2"));
            // Two rows remain: the cancelled request and the new one.
            Assert.Equal(2L, Convert.ToInt64(Valor("select count(*) from solicitudes where CURPNino = @p0", curp)));
        }

        [Fact]
        public void Depuracion_DosHermanosPendientes_BorraAmbasSolicitudes()
        {
            const string curp = "PRUINS0000000021DH", hermano = "PRUINS0000000022DH", nss = "PRI00000021";
            Limpia(curp, nss);
            Limpia(hermano, nss);
            Sql("delete from modalidadaseguramiento where CveModalidad = 'T4'");
            Sql("insert into modalidadaseguramiento (CveModalidad, Descripcion) values ('T4', 'PRUEBA')");
            Assert.Empty(Registra(curp, nss, "T4"));
            Assert.Empty(Registra(hermano, nss, "T4"));

            // The first purge also removes the tutor, still registered only; the second then finds
            // no insured person for the NSS.
            foreach (string c in new[] { curp, hermano })
            {
                // The purge is keyed by year and folio, read back for each child.
                var solicitud = new SolicitudDto { siAnio = Anio, sCURPNino = c,
                    dcFolio = Convert.ToDecimal(Valor("select Folio from solicitudes where CURPNino = @p0", c)) };
                Assert.Empty(new InscripcionDepurarSolicitudPendienteCmd(solicitud).Execute());
            }
            Assert.Equal(0L, Convert.ToInt64(Valor("select count(*) from solicitudes where CURPNino in (@p0, @p1)", curp, hermano)));
            Assert.Equal(0L, Convert.ToInt64(Valor("select count(*) from ninos where CURPNino in (@p0, @p1)", curp, hermano)));
            // The tutor row is gone as well, since after the second purge no request refers to the
            // NSS.
            Assert.Equal(0L, Convert.ToInt64(Valor("select count(*) from asegurados where NSS = @p0", nss)));
        }

        [Fact]
        public void CambiosDeNSSYDeCURP_LosSiguenSusRegistros()
        {
            const string curp = "PRUINS0000000003CA", nuevaCurp = "PRUINS0000000004CA";
            const string nss = "PRI00000003", nuevoNss = "PRI00000004", ocupado = "PRI00000005";
            Limpia(curp, nss);
            Limpia(nuevaCurp, nuevoNss);
            Limpia(curp, ocupado);
            // Two insured persons: the tutor, and another who already holds the NSS the first
            // change tries to take.
            Sql("insert into asegurados (NSS, Nombre) values (@p0, 'TUTOR'), (@p1, 'OTRO')", nss, ocupado);
            Sql("insert into ninos (CURPNino, NSS, CveEstatus) values (@p0, @p1, 3)", curp, nss);
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus) values (1999, 9003, @p0, 3)", curp);

            // The tutor's NSS goes to the insured person and the child; an NSS held by another is refused.
            Assert.NotEmpty(new ExpCambiarNSSAseguradoCmd(new AseguradoDto { sNSS = nss, sCURP = ocupado }).Execute());
            Assert.Equal(nss, Valor("select NSS from ninos where CURPNino = @p0", curp));
            // A free NSS is accepted; the old NSS row disappears (checked below), so the insured
            // person is moved rather than duplicated.
            Assert.Empty(new ExpCambiarNSSAseguradoCmd(new AseguradoDto { sNSS = nss, sCURP = nuevoNss }).Execute());
            Assert.Equal(nuevoNss, Valor("select NSS from ninos where CURPNino = @p0", curp));
            Assert.Equal(0L, Convert.ToInt64(Valor("select count(*) from asegurados where NSS = @p0", nss)));

            // The child's CURP goes to the child and its request.
            Assert.Empty(new ExpCambiarCURPNinoCmd(new NinoExtendedDto { sCURP = curp, sCURPNino = nuevaCurp }).Execute());
            Assert.Equal(nuevaCurp, Valor("select CURPNino from solicitudes where Anio = 1999 and Folio = 9003"));
            // The child's NSS, changed above, follows it to the new CURP.
            Assert.Equal(nuevoNss, Valor("select NSS from ninos where CURPNino = @p0", nuevaCurp));
            Sql("delete from solicitudes where Anio = 1999 and Folio = 9003");
        }

        [Fact]
        public void PersonaAutorizada_AltaCredencialYRetiro()
        {
            const string curp = "PRUINS0000000006PA", nss = "PRI00000006", curpPersona = "PRUAUT0000000006PA";
            Limpia(curp, nss);
            // Limpia does not clear authorised persons, so she is removed by her own CURP.
            Sql("delete from personasautorizadas where CURP = @p0", curpPersona);
            Sql("insert into ninos (CURPNino, NSS, CveEstatus) values (@p0, @p1, 3)", curp, nss);
            // The tutor's card is folio 1 with person type 1 and status 6; the authorised person's
            // card is expected to take folio 2.
            Sql("insert into credenciales (CURPNino, Folio, CveEstatus, CveTipoPersona) values (@p0, 1, 6, 1)", curp);

            var persona = new PersonaAutorizadaDto { sCURP = curpPersona, sNombre = "ABUELA", sApellidoPaterno = "PRUEBA" };
            Assert.Empty(new ExpActInsPersonaAutorizadaCmd(persona).Execute());
            // The key is assigned by the command and read back through her CURP.
            string clave = (string)Valor("select CvePersonaAutorizada from personasautorizadas where CURP = @p0", curpPersona);
            // A second registration with the same CURP is rejected with a message, even under a
            // different name.
            Assert.Contains(new ExpActInsPersonaAutorizadaCmd(new PersonaAutorizadaDto { sCURP = curpPersona, sNombre = "OTRA" }).Execute()
                                .Cast<Exception>(), e => e.Message.Contains("ya se encuentra registrado"));

            // Her card takes the child's next folio and names her.
            Assert.Empty(new ExpAgregarAutorizadoParentescoCmd(
                new NinoResponsableDto { sCURPNino = curp, sCvePersonaAutorizada = clave, sParentesco = "05" },
                new CredencialDto { sCURPNino = curp, iCveTipoPersona = 2, iCveEstatus = 6, bPuedeImprimirse = true },
                new CredencialResponsableDto { sCURPNino = curp, sCvePersonaAutorizada = clave }).Execute());
            // Folio 2 is the number after the tutor's existing card.
            Assert.Equal(clave, Valor("select CvePersonaAutorizada from credencialresponsable where CURPNino = @p0 and Folio = 2", curp));

            // Taken away from the child, her card is withdrawn; the tutor's stays.
            Assert.Empty(new ExpEliminaCredencialPersonaResponsableCmd(new PersonaAutorizadaDto { sCvePersonaAutorizada = clave, sCURP = curp }).Execute());
            // Status 8 is the withdrawn card; the tutor's card keeps status 6.
            Assert.Equal(8, Convert.ToInt32(Valor("select CveEstatus from credenciales where CURPNino = @p0 and Folio = 2", curp)));
            Assert.Equal(6, Convert.ToInt32(Valor("select CveEstatus from credenciales where CURPNino = @p0 and Folio = 1", curp)));
            // The link between the child and the authorised person is removed along with the card.
            Assert.Equal(0L, Convert.ToInt64(Valor("select count(*) from ninosresponsable where CURPNino = @p0", curp)));
        }

        [Fact]
        public void PuertaPorHuella_LaCurpDaLosNinosInscritosQueRecoge()
        {
            const string curp = "PRUINS0000000010HD", baja = "PRUINS0000000011HD", nss = "PRI00000010";
            const string curpTutor = "PRUTUT0000000010HD", curpPersona = "PRUAUT0000000010HD";
            Limpia(curp, nss);
            Limpia(baja, nss);
            Sql("delete from personasautorizadas where CURP = @p0", curpPersona);
            Sql("insert into asegurados (NSS, CURP, Nombre) values (@p0, @p1, 'TUTORA')", nss, curpTutor);
            // One child with status 3 and a sibling with status 4; the lookups below use Single,
            // so the sibling must not come back.
            Sql("insert into ninos (CURPNino, NSS, Nombre, CveEstatus) values (@p0, @p2, 'INSCRITO', 3), (@p1, @p2, 'BAJA', 4)", curp, baja, nss);
            Assert.Empty(new ExpActInsPersonaAutorizadaCmd(new PersonaAutorizadaDto { sCURP = curpPersona, sNombre = "TIA" }).Execute());
            string clave = (string)Valor("select CvePersonaAutorizada from personasautorizadas where CURP = @p0", curpPersona);
            // Both children are linked to the same authorised person, so only the status filter
            // leaves one.
            Sql("insert into ninosresponsable (CURPNino, CvePersonaAutorizada, CveParentesco) values (@p0, @p2, '05'), (@p1, @p2, '05')", curp, baja, clave);

            // Looks up by CURP and expects exactly one child; Single throws on zero or several
            // rows.
            Func<string, BELDETOR.Dto.HuellaDigital.AseguradoPersonaAutDto> ninoDe = quien =>
            {
                var cmd = new BELDETOR.Command.Huella_Digital.HDSearchAseguradoPersAutCmd(new BELDETOR.Dto.HuellaDigital.AseguradoPersonaAutDto { sCURP = quien });
                Assert.Empty(cmd.Execute());
                return cmd.GetResult().Single();
            };
            // The tutor is found through the insured person's CURP and comes back as person type
            // 1.
            Assert.Equal(curp, ninoDe(curpTutor).sCURP);
            Assert.Equal(1, ninoDe(curpTutor).iCveTipoPersona);
            Assert.Equal(curp, ninoDe(curpPersona).sCURP);
            Assert.Equal(2, ninoDe(curpPersona).iCveTipoPersona);
            // The key is text in the table but an integer in the result, so it must parse as a
            // number.
            Assert.Equal(int.Parse(clave), ninoDe(curpPersona).sCvePersonaAut);
        }

        /// <summary>
        /// Reads the pending documents table from the command's DataSet; the Tables indexer gives
        /// null if no table has that name.
        /// </summary>
        static DataTable Pendientes(string curp, bool discapacidad)
        {
            var cmd = new InscripcionCargarDocumentosExistentesCmd(new DocumentoExtendedDto { sCURPNino = curp, bDiscapacidad = discapacidad });
            Assert.Empty(cmd.Execute());
            return cmd.GetDocumentosExistentes().Tables["DTDocumentos"];
        }

        [Fact]
        public void DocumentosYDiscapacidades_EntregadosSalenDeLosPendientes()
        {
            const string curp = "PRUINS0000000007DD", nss = "PRI00000007";
            Limpia(curp, nss);
            // Documents are deleted before their group, and the group is recreated fresh each run.
            Sql("delete from documento where CveGrupoDocumento = 'Z9'");
            Sql("delete from grupodocumento where CveGrupoDocumento = 'Z9'");
            Sql("insert into grupodocumento (CveGrupoDocumento, Descripcion) values ('Z9', 'PRUEBA')");
            // One ordinary document and one that applies only when the child has a disability.
            Sql("insert into documento (CveGrupoDocumento, CveDocumento, Descripcion, Discapacidad) values " +
                "('Z9', 'Z901', 'ACTA', false), ('Z9', 'Z902', 'DICTAMEN DE DISCAPACIDAD', true)");
            Sql("insert into ninos (CURPNino, NSS, CveEstatus) values (@p0, @p1, 1)", curp, nss);
            // Only group Z9 is kept, sorted, so other catalogue documents in the database do not
            // affect the comparison.
            Func<DataTable, string[]> claves = t => t.Rows.Cast<DataRow>().Where(r => (string)r["CveGrupoDocumento"] == "Z9")
                                                        .Select(r => (string)r["CveDocumento"]).OrderBy(c => c).ToArray();

            // Without the disability flag only Z901 is pending; with it, Z902 is added.
            Assert.Equal(new[] { "Z901" }, claves(Pendientes(curp, false)));
            Assert.Equal(new[] { "Z901", "Z902" }, claves(Pendientes(curp, true)));
            var entrega = new DocumentosNinosDto { sCURPNino = curp, sCveGrupoDocumento = "Z9", sCveDocumento = "Z901" };
            Assert.Empty(new InscripcionAgregarDocumentoNinoCmd(entrega).Execute());
            // Delivering the same document twice is accepted, and the count below shows a single
            // row.
            Assert.Empty(new InscripcionAgregarDocumentoNinoCmd(entrega).Execute());
            Assert.Equal(1L, Convert.ToInt64(Valor("select count(*) from documentosnino where CURPNino = @p0", curp)));
            // The delivered Z901 leaves the pending list, and only the disability document
            // remains.
            Assert.Equal(new[] { "Z902" }, claves(Pendientes(curp, true)));

            // A disability is open until it is taken away; taken again it is the child's next record.
            Sql("delete from discapacidad where CveGrupoDiscapacidad = 'Z9'");
            // The disability catalogue is rebuilt the same way as the document catalogue above.
            Sql("delete from grupodiscapacidad where CveGrupoDiscapacidad = 'Z9'");
            Sql("insert into grupodiscapacidad (CveGrupoDiscapacidad, Descripcion) values ('Z9', 'PRUEBA')");
            Sql("insert into discapacidad (CveGrupoDiscapacidad, CveDiscapacidad, Descripcion) values ('Z9', 'Z901', 'AUDITIVA')");
            var discapacidad = new DiscapacidadesNinoDto { sCURPNino = curp, sCveGrupoDiscapacidad = "Z9", sCveDiscapacidad = "Z901" };
            Func<int> padecidas = () =>
            {
                var cmd = new ExpCargaDiscapacidadPadecidaCmd(new NinoDto { sCURPNino = curp });
                Assert.Empty(cmd.Execute());
                return cmd.GetDiscapacidadesPadecidas().Tables["DTDiscapacidades"].Rows.Count;
            };
            // Registering the disability gives one open record; the update then closes it, so the
            // count drops to 0.
            Assert.Empty(new ExpInsertaDiscapacidadNinoCmd(discapacidad).Execute());
            Assert.Equal(1, padecidas());
            Assert.Empty(new ExpActualizaDiscapacidadNinoCmd(discapacidad).Execute());
            Assert.Equal(0, padecidas());
            Assert.Empty(new ExpInsertaDiscapacidadNinoCmd(discapacidad).Execute());
            // Registered again, it becomes a new record with Consecutivo 2 instead of reopening
            // the first.
            Assert.Equal(2, Convert.ToInt32(Valor("select max(Consecutivo) from discapacidadesnino where CURPNino = @p0", curp)));
        }

        [Fact]
        public void ExamenMedico_SeRegistraUnaVezYLaRevaloracionCuentaDiasHabiles()
        {
            const string curp = "PRUINS0000000008EM", nss = "PRI00000008";
            Limpia(curp, nss);
            Sql("insert into ninos (CURPNino, NSS, CveEstatus) values (@p0, @p1, 1)", curp, nss);
            Assert.Empty(new ExpRegistraExamenMedicoCmd(new ExamenMedicoDto { sCURPNino = curp, dFechaExamen = DateTime.Today, sDiagnostico = "SANO" }).Execute());
            // A second exam for the same child also succeeds, and the diagnosis read back is the
            // second one.
            Assert.Empty(new ExpRegistraExamenMedicoCmd(new ExamenMedicoDto { sCURPNino = curp, dFechaExamen = DateTime.Today, sDiagnostico = "APTO" }).Execute());
            Assert.Equal("APTO", Valor("select Diagnostico from examenmedico where CURPNino = @p0", curp));

            // From a Friday, one working day is the Monday; with that Monday a holiday, the Tuesday.
            DateTime viernes = new DateTime(2030, 1, 4);
            // Asks for the date one working day after the Friday, reading the holiday table at
            // each call.
            Func<DateTime> siguiente = () =>
            {
                var cmd = new SisObtenerFechaDespuesDeNDiasHabilesCmd(viernes, 1);
                Assert.Empty(cmd.Execute());
                return cmd.GetResult();
            };
            // The Monday, three days after the Friday, is cleared first so that the first check
            // sees no holiday.
            Sql("delete from dianolaborable where FechaProgramada = @p0", viernes.AddDays(3));
            Assert.Equal(viernes.AddDays(3), siguiente());
            Sql("insert into dianolaborable (FechaProgramada, Descripcion) values (@p0, 'PRUEBA')", viernes.AddDays(3));
            // The finally block removes the inserted holiday even when the assertion fails, since
            // the table is shared with other tests.
            try { Assert.Equal(viernes.AddDays(4), siguiente()); }
            finally { Sql("delete from dianolaborable where FechaProgramada = @p0", viernes.AddDays(3)); }
        }
    }
}
