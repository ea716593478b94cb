/*
 * Shared helpers that the attendance tests import with using static. Sql runs one statement on its
 * own connection and returns its scalar, Nino writes a child as enrolment leaves it and returns
 * its CURP, and Borra deletes everything a test wrote for that CURP. Mes and F format dates for
 * the SQL text, and Mensajes flattens a command's error list into one string for assertion
 * messages.
 */
using System;
using System.Data.SqlClient;
using System.Linq;
using BELDETOR.Framework.Exceptions;
using CSharp.Tests.DbAcceso;

namespace CSharp.Tests.DbAsistencia
{
    /// <summary>
    /// Children written for the attendance, withdrawal and health tests through the SQL Server
    /// stand-in (as enrolment leaves them: child, insured person, room record), and removed after.
    /// Keys begin with "TZ" / room "Z9x", so that other tests of the same database are not touched.
    /// </summary>
    static class DatosPrueba
    {
        public static object Sql(string texto)
        {
            ConexionBd.Asegura();
            // The port comes from the environment and falls back to 1433 when the variable is
            // unset or empty.
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            using (var con = new SqlConnection("Data Source=127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto)
                                               + ";Initial Catalog=BDSIAG;User ID=sa;Password=sa"))
            using (var cmd = new SqlCommand(texto, con))
            {
                con.Open();
                // ExecuteScalar gives the first column of the first row, or null when no row comes
                // back, as for the inserts and deletes.
                return cmd.ExecuteScalar();
            }
        }

        /// <summary>
        /// A quoted yyyy-MM-dd literal, spliced directly into the SQL text.
        /// </summary>
        static string F(DateTime d) { return "'" + d.ToString("yyyy-MM-dd") + "'"; }

        /// <summary>
        /// Year followed by a two-digit month, the form that MesIngreso and sMesInfo use.
        /// </summary>
        public static string Mes(DateTime d) { return d.ToString("yyyyMM"); }

        public static string Mensajes(ExceptionList errores)
        {
            // An empty list joins to an empty string, which the tests compare against to mean
            // success.
            return string.Join(" | ", errores.Cast<object>().Select(e => e.ToString()));
        }

        /// <summary>A child born on nacimiento, enrolled on inscripcion in room Z91 (0 to 71 months), shift 01.</summary>
        public static string Nino(DateTime nacimiento, DateTime inscripcion)
        {
            // 18 characters: TZ, then ten upper-case hex digits from a new GUID, then HDFZZZ; the
            // random part keeps each child apart.
            string curp = "TZ" + Guid.NewGuid().ToString("N").Substring(0, 10).ToUpperInvariant() + "HDFZZZ";
            // The NSS puts the same ten hex digits behind a 9, which gives 11 characters that vary
            // with the CURP.
            string nss = "9" + curp.Substring(2, 10);
            // The room admits 0 to 71 months and is written once; later calls leave the existing
            // row as it is.
            Sql("insert into numerossala (CveNumeroSala, Descripcion, EdadMinima, UnidadEdadMinima, EdadMaxima, UnidadEdadMaxima) "
                + "values ('Z91', 'SALA PRUEBA Z', 0, 'M', 71, 'M') on conflict do nothing");
            Sql("insert into asegurados (NSS, Nombre, ApellidoPaterno, ApellidoMaterno, Genero, CorreoElectronico, CveEstatus) values ('"
                + nss + "', 'TUTORA', 'PRUEBA', 'Z', 'M', 'tutora@prueba.mx', 3)");
            // The child refers to the insured person's NSS, so the insured row goes first; both
            // get status 3.
            Sql("insert into ninos (CURPNino, Nombre, ApellidoPaterno, ApellidoMaterno, FechaNacimiento, FechaInscripcion, NSS, Genero, CveEstatus) values ('"
                + curp + "', 'NINO', 'PRUEBA', 'Z', " + F(nacimiento) + ", " + F(inscripcion) + ", '" + nss + "', 'H', 3)");
            // The room assignment starts in the enrolment month, with unit Z999 and delegation 99.
            Sql("insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro) values ('"
                + curp + "', '" + Mes(inscripcion) + "', '01', 'Z91', 'Z999', '99', " + F(inscripcion) + ")");
            return curp;
        }

        public static void Borra(string curp)
        {
            string c = "'" + curp + "'";
            // Rows keyed directly by the CURP go first, before the child they belong to.
            foreach (string tabla in new[] { "asistenciaspersonasaut", "asistencias", "justificaciones", "bajas", "salasnino",
                                             "cartillavacunacion", "ninostallapeso", "dictamenmedico", "credenciales" })
                Sql("delete from " + tabla + " where CURPNino = " + c);
            // Survey answers are reached through their programming rows and the child's
            // applications, so they are deleted before both.
            Sql("delete from tbl_encbajarespuesta where IdProgramacion in (select p.Id from tbl_encbajaprogramacion p join solicitudes s "
                + "on s.Anio = p.Anio and s.Folio = p.Folio where s.CURPNino = " + c + ")");
            Sql("delete from tbl_encbajaprogramacion where (Anio, Folio) in (select Anio, Folio from solicitudes where CURPNino = " + c + ")");
            Sql("delete from solicitudes where CURPNino = " + c);
            // The insured person is found through the child's NSS, so this runs before the child
            // row is deleted.
            Sql("delete from asegurados where NSS in (select NSS from ninos where CURPNino = " + c + ")");
            Sql("delete from ninos where CURPNino = " + c);
        }
    }
}
