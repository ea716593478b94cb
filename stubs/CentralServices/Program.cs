// Stand-in for the central SOAP 1.1 services that the unit's IxdeVio.Web.Service proxies call
// (Inscripcion.asmx, Vigencia.asmx, RecepcionEstadistico.asmx, BeldetorSyncSmartClient.asmx).
// A small HTTP server on 127.0.0.1: it reads the SOAP envelope, decrypts the request header the
// clients encrypt (SoapEncryptionExtension), checks the unit's authorization header, runs the web
// method against its own file store (Central.cs / Store.cs) and answers plain SOAP.
// Usage: mono CentralServices.exe [port] [store folder]   (defaults 8090, ./store next to the exe)
using System;
using System.IO;
using System.Net;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using System.Xml;

namespace CentralServices
{
    public static class Program
    {
        private const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
        // Keys of the request-header encryption (SoapEncryptionExtension) and of the application id
        // (CustomEncryption): the same placeholder values the unit's client uses.
        private static readonly byte[] HeaderKey = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES");
        private static readonly byte[] HeaderIV = Encoding.ASCII.GetBytes("IV_PLACE");
        private const string IdAppKey = "KEY_PLACEHOLDER";

        private static Central central;
        private static readonly object gate = new object();

        public static int Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 8090;
            string exeDir = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            string storeDir = args.Length > 1 ? args[1] : Path.Combine(exeDir, "store");

            Contract.Load(Assembly.Load("IxdeVio.Web.Service"));
            central = new Central(new Store(Path.Combine(storeDir, "central.xml"), Path.Combine(exeDir, "seed.xml")));

            var listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            Console.WriteLine("CentralServices listening on http://127.0.0.1:" + port + "/ (store " + storeDir + ")");
            while (true)
            {
                HttpListenerContext ctx = listener.GetContext();
                // All requests are served one at a time under this lock, whereas an ASP.NET host
                // serves requests concurrently.
                try { lock (gate) Serve(ctx); }
                catch (Exception ex)
                {
                    Console.Error.WriteLine(ex);
                    try { Fault(ctx, "soap:Server", ex.Message); } catch (Exception) { }
                }
                finally { ctx.Response.Close(); }
            }
        }

        private static void Serve(HttpListenerContext ctx)
        {
            string path = ctx.Request.Url.AbsolutePath;
            // A GET to an ASP.NET .asmx endpoint normally returns its HTML service help page; here
            // any method other than POST gets one line of plain text instead.
            if (ctx.Request.HttpMethod != "POST")
            {
                Write(ctx, 200, "text/plain", "CentralServices: POST SOAP 1.1 requests to " + path);
                return;
            }
            string action = ctx.Request.Headers["SOAPAction"];
            Operation op = Contract.Find(path, action);
            if (op == null)
            {
                Fault(ctx, "soap:Client", "Operación no reconocida: " + action);
                return;
            }

            var doc = new XmlDocument();
            using (var reader = new StreamReader(ctx.Request.InputStream, Encoding.UTF8))
                doc.LoadXml(reader.ReadToEnd());
            var ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("soap", SoapNs);

            Unidad unidad = null;
            XmlNode header = doc.SelectSingleNode("/soap:Envelope/soap:Header", ns);
            if (header != null && header.InnerXml.Trim().Length > 0)
            {
                unidad = ReadHeader(header);
                if (unidad == null || !central.Autorizada(unidad))
                {
                    Fault(ctx, "soap:Client", "Unidad no autorizada.");
                    return;
                }
            }
            else if (op.HasHeader && op.Name != "ConfiguracionInicial")
            {
                Fault(ctx, "soap:Client", "Falta el encabezado de autorización.");
                return;
            }

            XmlElement call = null;
            foreach (XmlNode n in doc.SelectSingleNode("/soap:Envelope/soap:Body", ns).ChildNodes)
                if (n is XmlElement) { call = (XmlElement)n; break; }
            object[] inputs;
            using (var r = new XmlNodeReader(call))
            {
                r.MoveToContent();
                inputs = (object[])op.Request.Deserialize(r);
            }

            object[] results;
            try
            {
                results = central.Invoke(op, inputs, unidad);
            }
            catch (CentralFault f)
            {
                Fault(ctx, f.Code, f.Message);
                return;
            }
            Console.WriteLine(DateTime.Now.ToString("HH:mm:ss") + " " + op.Service + "." + op.Name + (unidad != null ? " [" + unidad.Delegacion + "/" + unidad.NumUnidad + "]" : ""));

            var sb = new StringBuilder();
            using (var w = XmlWriter.Create(new StringWriter(sb), new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("soap", "Envelope", SoapNs);
                w.WriteAttributeString("xmlns", "xsi", null, "http://www.w3.org/2001/XMLSchema-instance");
                w.WriteAttributeString("xmlns", "xsd", null, "http://www.w3.org/2001/XMLSchema");
                w.WriteStartElement("soap", "Body", SoapNs);
                op.Response.Serialize(w, results);
                w.WriteEndElement();
                w.WriteEndElement();
            }
            Write(ctx, 200, "text/xml; charset=utf-8", "<?xml version=\"1.0\" encoding=\"utf-8\"?>" + sb);
        }

        /// <summary>The unit's keys from the AutorizacionHeader, sent encrypted as the header's text.</summary>
        private static Unidad ReadHeader(XmlNode header)
        {
            string xml = header.InnerXml;
            if (header.SelectSingleNode("*") == null)
                xml = DecryptHeader(header.InnerText.Trim());
            var d = new XmlDocument();
            d.LoadXml("<h>" + xml + "</h>");
            XmlNode auth = d.DocumentElement.SelectSingleNode("*[local-name()='AutorizacionHeader']");
            if (auth == null) return null;
            Func<string, string> v = name =>
            {
                XmlNode n = auth.SelectSingleNode("*[local-name()='" + name + "']");
                return n == null ? "" : n.InnerText;
            };
            var u = new Unidad
            {
                NumUnidad = v("ClaveNumUnidad"),
                Esquema = v("ClaveEsquema"),
                Localidad = v("ClaveLocalidad"),
                Delegacion = v("ClaveDelegacion"),
            };
            string idApp = v("IdApp");
            if (idApp != EncryptIdApp(u.NumUnidad + u.Esquema + u.Localidad + u.Delegacion)) return null;
            return u;
        }

        private static string DecryptHeader(string text)
        {
            var des = new TripleDESCryptoServiceProvider();
            using (var ms = new MemoryStream(Convert.FromBase64String(text)))
            using (var cs = new CryptoStream(ms, des.CreateDecryptor(HeaderKey, HeaderIV), CryptoStreamMode.Read))
            using (var sr = new StreamReader(cs))
                return sr.ReadToEnd();
        }

        private static string EncryptIdApp(string text)
        {
            if (string.IsNullOrEmpty(text)) return string.Empty;
            byte[] data = Encoding.ASCII.GetBytes(text);
            var des = new TripleDESCryptoServiceProvider();
            des.Key = new MD5CryptoServiceProvider().ComputeHash(Encoding.ASCII.GetBytes(IdAppKey));
            des.Mode = CipherMode.ECB;
            return Convert.ToBase64String(des.CreateEncryptor().TransformFinalBlock(data, 0, data.Length));
        }

        private static void Fault(HttpListenerContext ctx, string code, string message)
        {
            Console.WriteLine(DateTime.Now.ToString("HH:mm:ss") + " fault: " + message);
            var sb = new StringBuilder();
            using (var w = XmlWriter.Create(new StringWriter(sb), new XmlWriterSettings { OmitXmlDeclaration = true }))
            {
                w.WriteStartElement("soap", "Envelope", SoapNs);
                w.WriteStartElement("soap", "Body", SoapNs);
                w.WriteStartElement("soap", "Fault", SoapNs);
                w.WriteStartElement("faultcode");
                w.WriteString(code);
                w.WriteEndElement();
                w.WriteElementString("faultstring", message);
                w.WriteElementString("detail", "");
                w.WriteEndElement();
                w.WriteEndElement();
                w.WriteEndElement();
            }
            Write(ctx, 500, "text/xml; charset=utf-8", "<?xml version=\"1.0\" encoding=\"utf-8\"?>" + sb);
        }

        private static void Write(HttpListenerContext ctx, int status, string type, string body)
        {
            byte[] bytes = new UTF8Encoding(false).GetBytes(body);
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = type;
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
        }
    }

    /// <summary>The unit that calls, from its authorization header.</summary>
    public class Unidad
    {
        public string Delegacion, NumUnidad, Esquema, Localidad;
    }

    /// <summary>An answer the service gives as a SOAP fault.</summary>
    public class CentralFault : Exception
    {
        public string Code;
        public CentralFault(string message, string code = "soap:Server") : base(message) { Code = code; }
    }
}
