/*
 * Runs the unit's SOAP clients against a local central service on port 8090 and a SQL Server
 * database on 127.0.0.1. The constructor makes sure the database exists, starts the central
 * service only when the port is free, and inserts unit 0001 when the unidad table is empty.
 * Dispose undoes only what the constructor did: it deletes the row only if this instance wrote it
 * and kills the process only if this instance started it.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Net.Sockets;
using BELDETOR.Dto.BDSIAGSync;
using CSharp.Tests.DbAcceso;
using IxdeVio.Web.Service.Proxy;
using IxdeVio.Web.Service.Proxy.Sincronizacion;
using Xunit;

namespace CSharp.Tests.IxdeVioWebService
{
    /// <summary>
    /// The unit's SOAP clients (IxdeVio.Web.Service) against the central services stand-in on
    /// 127.0.0.1:8090 (stubs/CentralServices, started here when nothing listens), with the unit keys
    /// read from the database built from database/ through the SQL Server stand-in. The unit row
    /// 0001 of delegation 09 (the unit the stand-in's seed registers) is written when the table is
    /// empty and removed after.
    /// </summary>
    public class SincronizacionCentralTests : IDisposable
    {
        const string Url = "http://127.0.0.1:8090/SIAGC_WS/BeldetorSyncSmartClient.asmx";
        /// <summary>
        /// True only when this instance inserted the unit row, so a row that already existed
        /// survives Dispose.
        /// </summary>
        readonly bool unidadEscrita;
        /// <summary>
        /// Null when a service was already listening; Dispose then leaves that process running.
        /// </summary>
        readonly Process central;

        public SincronizacionCentralTests()
        {
            ConexionBd.Asegura();
            central = ArrancaCentral();
            if (Convert.ToInt32(Escalar("select count(*) from unidad")) == 0)
            {
                Escalar("insert into unidad (CveNumeroUnidad, CveDelegacion, CveLocalidad, CveEsquema, Nombre) values ('0001', '09', '01', 'G', 'GUARDERIA ORDINARIA 0001')");
                unidadEscrita = true;
            }
        }

        public void Dispose()
        {
            if (unidadEscrita) Escalar("delete from unidad where CveNumeroUnidad = '0001' and CveDelegacion = '09'");
            if (central != null && !central.HasExited) { central.Kill(); central.WaitForExit(); }
        }

        static object Escalar(string texto)
        {
            // SQLSTANDIN_PORT overrides the port; when it is unset or empty the connection uses
            // 1433, the SQL Server default.
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            using (var con = new SqlConnection("Data Source=127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto)
                                               + ";Initial Catalog=BDSIAG;User ID=sa;Password=sa"))
            using (var cmd = new SqlCommand(texto, con))
            {
                con.Open();
                // A new connection is opened for each statement. ExecuteScalar returns the first
                // column of the first row, which gives the count for the select; for the insert
                // and the delete there is no result set, and the value is ignored.
                return cmd.ExecuteScalar();
            }
        }

        static bool Escucha()
        {
            // A completed TCP connect counts as listening, and the client is disposed at once; a
            // refused connection surfaces as SocketException.
            try { using (new TcpClient("127.0.0.1", 8090)) return true; }
            catch (SocketException) { return false; }
        }

        static Process ArrancaCentral()
        {
            if (Escucha()) return null;
            // Walks up from the test binaries until it finds a folder that holds stubs, so the
            // path works at any depth of build output.
            var d = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            while (!Directory.Exists(Path.Combine(d.FullName, "stubs"))) d = d.Parent;
            var p = Process.Start("mono", "\"" + Path.Combine(d.FullName, "stubs/CentralServices/bin/Debug/CentralServices.exe") + "\"");
            // Polls every 500 ms for at most 60 tries, about 30 seconds. The process is returned
            // whether or not the port opened, so Dispose can still kill it.
            for (int i = 0; i < 60 && !Escucha(); i++) System.Threading.Thread.Sleep(500);
            return p;
        }

        [Fact]
        public void PruebaServicios_LlevaLaCabeceraCifradaDeLaUnidad()
        {
            var proxy = new ProxySync(Url);

            // An empty exception list shows that building the proxy recorded no error before the
            // service call.
            Assert.Empty(proxy.GetListException());
            Assert.Equal("OK", proxy.PruebaServicios());
        }

        [Fact]
        public void EnvioGrupos_MandaCadaRenglonEnJsonYLeeLaRespuesta()
        {
            // EnvioInformacion is a shared instance, so its URL and group list are reset here;
            // rows left over from other code would otherwise be sent too.
            var envio = EnvioInformacion.Instancia;
            envio.UrlServer = Url;
            envio.DatosGrupos.Clear();
            envio.DatosGrupos.Add(new GruposDtoSync { IdGrupo = "GPRUEBA", Nombre = "GRUPO DE PRUEBA", RazonSocial = "RS" });

            // The reply has one entry per row sent, echoing IdGrupo, with bEjecutado set and an
            // empty sMensaje when the central side accepted the row.
            List<GruposDtoSync> respuesta = envio.EnvioGrupos();

            Assert.Single(respuesta);
            Assert.Equal("GPRUEBA", respuesta[0].IdGrupo);
            Assert.True(respuesta[0].bEjecutado);
            Assert.Equal("", respuesta[0].sMensaje);
        }
    }
}
