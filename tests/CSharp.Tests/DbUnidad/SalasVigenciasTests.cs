/*
 * Exercises the room projection, availability, request priority and rights-validity commands
 * against a shared database. Each helper opens a fresh connection per statement. The constructor
 * runs Prepara once per test run under a lock, so every test starts from the same rooms, children
 * and employer link. Sql binds positional values as @p0, @p1 and so on, Proc binds name and value
 * pairs for stored procedures, and Cuenta returns a scalar as long.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using BELDETOR.Command.ControlPoblacion;
using BELDETOR.Command.Inscripcion;
using BELDETOR.Command.Interfases;
using BELDETOR.Command.WebServices;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Interfases;
using CSharp.Tests.DbAcceso;
using IxdeVio.Web.Service.Proxy.Vigencia;
using Xunit;

namespace CSharp.Tests.DbUnidad
{
    /// <summary>
    /// Rooms, projections, availability, request priorities and rights-validity periods through the
    /// commands, against the SQL Server stand-in and the database built from database/. The rooms
    /// T91 (0 to 11 months) and T92 (12 to 35 months) of unit T098 of delegation 98 and their
    /// children belong to these tests only; the room catalogue, rooms and children, which reach a
    /// unit from central and enrolment, and the validity result central returns for a child, are
    /// written directly.
    /// </summary>
    public class SalasVigenciasTests
    {
        /// <summary>
        /// Keys shared by setup and assertions: delegation, unit, the tutor's NSS and the employer
        /// registration.
        /// </summary>
        const string Deleg = "98", Unidad = "T098", NssTutor = "PRU00000001", RpTutor = "RPPRUEBA01";
        /// <summary>
        /// Current month as yyyyMM, the entry month of children A and C.
        /// </summary>
        static readonly string Mes = DateTime.Today.ToString("yyyyMM");
        static readonly object candado = new object();
        /// <summary>
        /// Static, so it outlives the per-test instances; it is read and set inside the lock so
        /// concurrent constructors run Prepara only once.
        /// </summary>
        static bool preparado;

        public SalasVigenciasTests()
        {
            ConexionBd.Asegura();
            lock (candado)
            {
                if (!preparado) Prepara();
                preparado = true;
            }
        }

        static SqlConnection Conexion()
        {
            // The port comes from SQLSTANDIN_PORT, or 1433 when that variable is unset or empty.
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            return new SqlConnection("Data Source=127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto)
                                     + ";Initial Catalog=BDSIAG;User ID=sa;Password=sa");
        }

        /// <summary>A SQL text with its values as @p0, @p1 ...</summary>
        static void Sql(string texto, params object[] valores)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                // Values bind by position: valores[0] to @p0, valores[1] to @p1.
                for (int i = 0; i < valores.Length; i++) cmd.Parameters.AddWithValue("@p" + i, valores[i]);
                con.Open();
                cmd.ExecuteNonQuery();
            }
        }

        static long Cuenta(string texto)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(texto, con))
            {
                con.Open();
                // Convert.ToInt64 turns the scalar into a long whatever integer type it comes back
                // as.
                return Convert.ToInt64(cmd.ExecuteScalar());
            }
        }

        /// <summary>A stored procedure with its parameters given as name, value pairs.</summary>
        static void Proc(string nombre, params object[] nombresYValores)
        {
            using (var con = Conexion())
            using (var cmd = new SqlCommand(nombre, con) { CommandType = System.Data.CommandType.StoredProcedure })
            {
                // Arguments must come in name, value pairs; each name is cast to string.
                for (int i = 0; i < nombresYValores.Length; i += 2) cmd.Parameters.AddWithValue((string)nombresYValores[i], nombresYValores[i + 1]);
                con.Open();
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Writes a child with the tutor's NSS and places it in room sala of the test unit, shift
        /// 01, with the given entry month.
        /// </summary>
        static void Nino(string curp, DateTime nacimiento, string sala, string mesIngreso)
        {
            Sql("insert into ninos (CURPNino, ApellidoPaterno, ApellidoMaterno, Nombre, FechaNacimiento, NSS, Genero, CveEstatus) " +
                "values (@p0, 'PRUEBA', 'SALAS', 'NINO', @p1, @p2, 'H', 3)", curp, nacimiento, NssTutor);
            Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) " +
                "values (@p0, @p1, '01', @p2, @p3, @p4, @p5)", curp, mesIngreso, sala, Unidad, Deleg, DateTime.Today);
        }

        /// <summary>
        /// Child A (5 months) stays in T91, B (11 months) reaches T92 in two months, C (20 months) is
        /// in T92; their tutor works at employer registration RPPRUEBA01.
        /// </summary>
        static void Prepara()
        {
            // Deletes leftovers from earlier runs, dependants first, before inserting fresh rows.
            Sql("delete from rre_bitacoravigencia where cCURPNino like 'PRUSALA%'");
            Sql("delete from salasnino where CURPNino like 'PRUSALA%'");
            Sql("delete from ninos where CURPNino like 'PRUSALA%'");
            Sql("delete from salas where CveNumeroSala in ('T91', 'T92')");
            Sql("delete from numerossala where CveNumeroSala in ('T91', 'T92')");
            Sql("delete from empresaasegurado where NSS = @p0", NssTutor);
            Sql("insert into numerossala (CveNumeroSala, Descripcion, DescripcionCorta, CveTipoSala, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima) " +
                "values ('T91', 'PRUEBA LACTANTES', 'PL', 'LAC', 0, 'M', 11, 'M'), ('T92', 'PRUEBA MATERNALES', 'PM', 'MAT', 12, 'M', 35, 'M')");
            // Both rooms get capacity 10 and authorised availability 0.
            Sql("insert into salas (CveNumeroSala, CveNumeroUnidad, CveDelegacion, Capacidad, DispAutorizada) " +
                "values ('T91', @p0, @p1, 10, 0), ('T92', @p0, @p1, 10, 0)", Unidad, Deleg);
            Sql("insert into empresaasegurado (NSS, RegistroPatronal) values (@p0, @p1)", NssTutor, RpTutor);
            Nino("PRUSALA0000000000A", DateTime.Today.AddMonths(-5), "T91", Mes);
            // B's entry month is last month.
            Nino("PRUSALA0000000000B", DateTime.Today.AddMonths(-11), "T91", DateTime.Today.AddMonths(-1).ToString("yyyyMM"));
            Nino("PRUSALA0000000000C", DateTime.Today.AddMonths(-20), "T92", Mes);
        }

        /// <summary>
        /// Projects one room as of two months from today.
        /// </summary>
        static ProyeccionSalaDto Proyecta(string sala, out CtrlPobProyectarUnaSalaCmd cmd)
        {
            cmd = new CtrlPobProyectarUnaSalaCmd(new SalaNinoDto
            {
                sCveDelegacion = Deleg, sCveNumeroUnidad = Unidad, sCveTurno = "01", sCveNumeroSala = sala,
                dFechaRegistro = DateTime.Today.AddMonths(2)
            });
            Assert.Empty(cmd.Execute());
            return cmd.GetResultProyeccionSala();
        }

        [Fact]
        public void ProyeccionDeUnaSala_ContinuanSalenYLlegan()
        {
            CtrlPobProyectarUnaSalaCmd cmd;
            // In T91, A (7 months by then) continues and B (13 months) leaves for T92, so the
            // total is 1.
            ProyeccionSalaDto lactantes = Proyecta("T91", out cmd);
            Assert.Equal(1, lactantes.iTotal);
            Assert.Equal(1, lactantes.iContinuan);
            Assert.Equal(0, lactantes.iIngresan);
            Assert.Equal(1, lactantes.iEgresan);
            Assert.Equal("PRUSALA0000000000B", cmd.GetResultSalaNinoEgresados().Single().sCURPNino);

            // In T92, C (22 months by then) continues and B arrives, so the total is 2.
            ProyeccionSalaDto maternales = Proyecta("T92", out cmd);
            Assert.Equal(2, maternales.iTotal);
            Assert.Equal(1, maternales.iContinuan);
            Assert.Equal(1, maternales.iIngresan);
            Assert.Equal(0, maternales.iEgresan);
        }

        [Fact]
        public void DisponibilidadDeLugares_SeCalculaSeAutorizaYSeConsulta()
        {
            // Reads the availability of every room, then picks T91.
            var lectura = new CtrlPobAutorizaDisponibilidadLugaresCmd();
            lectura.Execute();
            SalaExtendedDto sala = lectura.GetResultListaSalaDisponibilidadLugares().Single(s => s.sCveNumeroSala == "T91");
            Assert.Equal(10, sala.iCapacidad);
            // A and B are the two children enrolled in T91.
            Assert.Equal((short)2, sala.iInscritos);
            // Suggested availability = capacity minus enrolled, SEP scholarships, requests in
            // process and the net of changes in and out.
            Assert.Equal(sala.iCapacidad - sala.iInscritos - sala.iBecadosSEP - sala.iSolTramite - (sala.iCambiosMas - sala.iCambiosMenos),
                         (int)sala.iDispSugerida);

            // Unit and delegation are set on the row before it is saved with authorised
            // availability 6.
            sala.sCveNumeroUnidad = Unidad;
            sala.sCveDelegacion = Deleg;
            sala.iDispAutorizada = 6;
            Assert.Empty(new CtrlPobActualizaSalaDisponibilidadLugaresCmd(new List<SalaDto> { sala }).Execute());

            // Reads the authorised figure back by room.
            var consulta = new InscripcionObtieneDisponibilidadSalaCmd("T91");
            Assert.Empty(consulta.Execute());
            Assert.Equal(6, consulta.GetResultiDispAutorizada());
        }

        static int Prioridad(string registroPatronal, string nss)
        {
            // The insured person and the child share the given NSS; the child's CURP is one that
            // Prepara does not write.
            var cmd = new InscripcionTipoPrioridadSolicitudCmd(new AseguradoDto { sNSS = nss },
                new NinoDto { sNSS = nss, sCURPNino = "PRUSALA0000000000N" },
                new EmpresaAseguradoDto { sRegistroPatronal = registroPatronal }, new SolicitudDto());
            cmd.Execute();
            return cmd.GetPrioridadSolicitud();
        }

        [Fact]
        public void PrioridadDeLaSolicitud_MismoCentroDeTrabajoAntesQueHermano()
        {
            // The tutor's own registration gives 2. Another registration with the tutor's NSS,
            // which has children in the unit, gives 3. An unknown NSS gives 0.
            Assert.Equal(2, Prioridad(RpTutor, NssTutor));
            Assert.Equal(3, Prioridad("RPOTRO0001", NssTutor));
            Assert.Equal(0, Prioridad("RPOTRO0001", "PRU99999999"));
        }

        [Fact]
        public void PeriodosDeVigencia_CierreDelAnteriorYConteoDeLaSala()
        {
            DateTime hoy = DateTime.Today;
            // Days 1 to 15 are period 1, and the rest of the month is period 2.
            int periodo = hoy.Day <= 15 ? 1 : 2;
            // The start's job computes the periods from the unit's start date; a unit is written for
            // it when the database has none yet.
            bool unidadPropia = Cuenta("select count(*) from unidad") == 0;
            // The written unit's start date is one month back.
            if (unidadPropia) Sql("insert into unidad (CveNumeroUnidad, CveDelegacion, FechaInicio) values (@p0, @p1, @p2)", Unidad, Deleg, hoy.AddMonths(-1));
            // The unit row written here is removed right after the start command, whether the
            // command succeeded or not.
            try { Assert.Empty(new WebServicesInicioCmd(new UnidadDto()).Execute()); }
            finally { if (unidadPropia) Sql("delete from unidad where CveNumeroUnidad = @p0 and CveDelegacion = @p1", Unidad, Deleg); }
            Assert.Empty(new IntCierrePeriodoCmd(new PRE_VigenciaDerechoCierreDto()).Execute());

            var vigente = new WebServicesConsultaPeriodoVigenteCmd();
            Assert.Empty(vigente.Execute());
            Assert.Equal(periodo, vigente.GetResult().iPeriodo);
            Assert.Equal(hoy.Month, vigente.GetResult().iMes);
            Assert.Equal(hoy.Year, vigente.GetResult().iAnio);

            Func<TotalInscritosVigenciadosDto> cuenta = () =>
            {
                var cmd = new IntGetTotalInscritosVigenciadosCmd(new PRE_VigenciaDerechoCierreDtoExtendedDto
                { iAnio = hoy.Year, iMes = hoy.Month, iPeriodo = periodo, sCveNumeroSala = "T91" });
                Assert.Empty(cmd.Execute());
                return cmd.GetResultInscritosVigenciadosSalas();
            };
            // A and B count as enrolled in T91, and neither has validity yet.
            Assert.Equal(2, cuenta().iTotalInscritosSala);
            Assert.Equal(0, cuenta().iTotalVigenciasSala);

            // Logs A's validity for this period with status 0, after which the room counts one
            // validity.
            Proc("usp_RRE_ActulizaBitacoraVigencia", "@p_cCURPNino", "PRUSALA0000000000A", "@p_iMes", hoy.Month, "@p_iAnio", hoy.Year,
                 "@p_cCveNumeroSala", "T91", "@p_iPeriodo", periodo, "@p_iEstatusSindo", 0);
            Assert.Equal(1, cuenta().iTotalVigenciasSala);
        }
    }
}
