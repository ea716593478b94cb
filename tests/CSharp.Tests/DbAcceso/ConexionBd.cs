using System;
using System.IO;
using System.Reflection;
using BELDETOR.Framework.Util;

namespace CSharp.Tests.DbAcceso
{
    /// <summary>
    /// conn.xml beside the entry assembly, where AbstractCmd.Lee reads it: the SQL Server stand-in
    /// on 127.0.0.1 (port 1433, or SQLSTANDIN_PORT) and database BDSIAG built from database/.
    /// </summary>
    static class ConexionBd
    {
        static bool escrito;

        public static void Asegura()
        {
            if (escrito) return;
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            string servidor = "127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto);
            string ruta = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) + "\\" + "conn.xml";
            var c = new Cryptography("<ENCRYPTION_KEY>", "<ENCRYPTION_IV>");
            File.WriteAllText(ruta, "<Conn><Server>" + c.Encrypt(servidor) + "</Server><DB>" + c.Encrypt("BDSIAG") +
                                    "</DB><User>" + c.Encrypt("sa") + "</User><Pwd>" + c.Encrypt("sa") + "</Pwd></Conn>");
            escrito = true;
        }
    }
}
