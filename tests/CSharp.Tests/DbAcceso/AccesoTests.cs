/*
 * Tests log-in, person and user creation, and profile and permission setup by running the command
 * classes against the database that ConexionBd.Asegura points them to. Each test fills DTOs, calls
 * Execute and checks the returned ExceptionList: an empty list is success, and otherwise the
 * joined messages are searched for the expected Spanish text. These tests delete nothing they
 * create, so a suffix from Unico keeps each run's surnames, logins and descriptions clear of rows
 * left by earlier runs.
 */
using System;
using System.Linq;
using BELDETOR.Command.AccesoComun;
using BELDETOR.Command.Inicio;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Framework.Exceptions;
using Xunit;

namespace CSharp.Tests.DbAcceso
{
    /// <summary>
    /// Log-in and access administration through the commands, against the SQL Server stand-in and
    /// the database built from database/ (first user admin/admin, profile 0001).
    /// </summary>
    public class AccesoTests
    {
        /// <summary>
        /// xunit builds a new instance for each test, so the static connection fields are set
        /// before every test.
        /// </summary>
        public AccesoTests() { ConexionBd.Asegura(); }

        /// <summary>
        /// The first eight hex digits of a new GUID in upper case, for example "3F2A9C1B".
        /// </summary>
        static string Unico() { return Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant(); }

        /// <summary>
        /// Joins every entry's text with " | " so that Assert.Contains can find one message among
        /// several; an empty list gives "".
        /// </summary>
        static string Mensajes(ExceptionList errores)
        {
            return string.Join(" | ", errores.Cast<object>().Select(e => e.ToString()));
        }

        /// <summary>
        /// Fails the test with the joined messages if Execute reported any error, and returns the
        /// command so the caller can read what the log-in loaded.
        /// </summary>
        static InicioLoginCmd Entra(string login, string pwd)
        {
            var cmd = new InicioLoginCmd(new IdentidadDto { sLogin = login, sPwd = pwd });
            ExceptionList errores = cmd.Execute();
            Assert.True(errores.Count == 0, Mensajes(errores));
            return cmd;
        }

        [Fact]
        public void Login_ElUsuarioInicialEntraYUnaClaveErroneaNo()
        {
            InicioLoginCmd ok = Entra("admin", "admin");
            Assert.Equal("0001", ok.GetByLogin().sOIDPerfil);
            Assert.Equal("ADMINISTRADOR", ok.GetByOIDPersona().Single().sNombre);

            // A wrong password is not an error from Execute, so Entra still passes; the refusal
            // shows only as GetByLogin returning null.
            Assert.Null(Entra("admin", "otra").GetByLogin());
        }

        [Fact]
        public void AltaDeUsuario_PersonaUnicaLoginLibreYUnUsuarioPorPersona()
        {
            string apellido = "PRUEBA" + Unico();
            var persona = new PersonaDto { sNombre = "ANA", sAp_pat = apellido, sAp_mat = "DIAZ", sEMail = "", dFechaAlta = DateTime.Today };
            var alta = new AccesoComunInsertarPersonaCmd(persona);
            Assert.Empty(alta.Execute());
            string oid = alta.GetResultOID();
            Assert.False(string.IsNullOrEmpty(oid));

            // The same person written in other letter case ("ana", the surname in lower case,
            // "Diaz") is still refused as a duplicate.
            var repetida = new PersonaDto { sNombre = "ana", sAp_pat = apellido.ToLowerInvariant(), sAp_mat = "Diaz", sEMail = "", dFechaAlta = DateTime.Today };
            Assert.Contains("Ya existe una persona con ese nombre", Mensajes(new AccesoComunInsertarPersonaCmd(repetida).Execute()));

            Func<string, IdentidadDto> usuario = login => new IdentidadDto
            {
                sOIDPersona = oid, sOIDPerfil = "0001", sLogin = login, sPwd = "clave1", sConfirmPwd = "clave1",
                dTiempoVida = DateTime.Today.AddYears(1), sActivo = "1", sFecPwd = DateTime.Today.ToString("dd/MM/yyyy")
            };
            // "ADMIN" is refused as taken although the existing log-in is "admin", so the login
            // check ignores case.
            Assert.Contains("El login ya está siendo utilizado", Mensajes(new AccesoComunInsertaIdentidadCmd(usuario("ADMIN")).Execute()));

            string login = "u" + Unico().ToLowerInvariant();
            Assert.Empty(new AccesoComunInsertaIdentidadCmd(usuario(login)).Execute());
            // A second user for the same person is refused even though its login ("x" plus the
            // first one) is free.
            Assert.Contains("Ya existe un usuario para esa persona", Mensajes(new AccesoComunInsertaIdentidadCmd(usuario("x" + login)).Execute()));

            InicioLoginCmd entra = Entra(login, "clave1");
            Assert.Equal(oid, entra.GetByLogin().sOIDPersona);
            Assert.Equal(apellido, entra.GetByOIDPersona().Single().sAp_pat);
        }

        [Fact]
        public void Perfiles_NombreUnicoYPermisosQueCargaElInicio()
        {
            // Refused because the built database already holds a profile with this name.
            Assert.Contains("Ya existe un Perfil con el mismo Nombre",
                Mensajes(new AccesoComunInsertarPerfilCmd(new PerfilDto { sDescripcion = "administrador" }).Execute()));

            var perfil = new PerfilDto { sDescripcion = "PERFIL " + Unico(), siIsPermanente = 0 };
            // Execute fills sOIDPerfil on this same DTO; the privilege below reads it from there,
            // as it reads sOIDPermiso from the permission.
            Assert.Empty(new AccesoComunInsertarPerfilCmd(perfil).Execute());

            var permiso = new PermisoDto { sDescripcion = "PERMISO " + Unico() };
            var altaPermiso = new AccesoComunInsertaPermisoCmd(permiso);
            Assert.Empty(altaPermiso.Execute());

            var privilegio = new PrivilegioDto { sOIDPerfil = perfil.sOIDPerfil, sOIDGrupo = "0000", sOIDPermiso = permiso.sOIDPermiso };
            Assert.Empty(new AccesoComunInsertarPrivilegioCmd(privilegio).Execute());
            // Granting the same profile, group and permission a second time is refused.
            Assert.Contains("Ya existe el privilegio", Mensajes(new AccesoComunInsertarPrivilegioCmd(privilegio).Execute()));

            var carga = new InicioAsignaPermisoCmd(new PermisoExtendedDto { sOIDPerfil = perfil.sOIDPerfil });
            Assert.Empty(carga.Execute());
            // The new profile holds only the one privilege granted above, so the start loads
            // exactly one permission for it.
            Assert.Single(carga.GetGetAllPermisosByPerfil());
        }
    }
}
