using System;
using System.Reflection;
using BELDETOR.Command;

namespace CSharp.Tests.DbAcceso
{
    /// <summary>
    /// The access values AbstractCmd would read from conn.xml beside the entry assembly (there is no
    /// entry assembly inside the xunit runner's test domain): the SQL Server stand-in on 127.0.0.1
    /// (port 1433, or SQLSTANDIN_PORT) and database BDSIAG built from database/.
    /// </summary>
    static class ConexionBd
    {
        public static void Asegura()
        {
            string puerto = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT");
            Pon("sServer", "127.0.0.1," + (string.IsNullOrEmpty(puerto) ? "1433" : puerto));
            Pon("sDB", "BDSIAG");
            Pon("sUser", "sa");
            Pon("sPwd", "sa");
        }

        static void Pon(string campo, string valor)
        {
            typeof(AbstractCmd).GetField(campo, BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, valor);
        }
    }
}
