/*
 * Two loggers that each append one line per message to a per-day text file, under their own folder
 * and file suffix. EscribeLog first makes sure the folder exists, then opens the file in append
 * mode, writes a time-stamped line and closes it. A failure in either step surfaces as a
 * ProcessException. The folder is a public static field, so changing it redirects later writes.
 */
using System;
using System.IO;
using System.Text;

namespace BELDETOR.Framework.Logger
{
    public static class CommonLogger
    {
        public static string PathCarpetaLogs
        {
            get
            {

                // The file name is the day, month and four-digit year from NombreArchivo(true)
                // followed by the suffix. For example, day 7 and month 9 give "0709" and then the
                // year, so a new file starts each day.
                return $@"{rutaCarpeta}\{NombreArchivo(true)}LoggerBELDETOR.txt";
            }
        }

        public static string rutaCarpeta = "C:\\BELDETORLog";

        public static void EscribeLog(string mensaje)
        {

            StreamWriter LogSw = null;
            // This call sits outside the try, so a folder failure throws its own ProcessException
            // rather than the write error.
            VerificaCarpeta();
            try
            {

                // Append mode adds to an existing file for the day. ASCII encoding turns
                // characters outside ASCII into '?'.
                LogSw = new StreamWriter(PathCarpetaLogs, true, Encoding.ASCII);

                // Carriage returns and line feeds become spaces so that each message stays on one
                // line. Only the time is written, because the file name holds the date.
                LogSw.WriteLine("-->>Entrada: [" + DateTime.Now.ToShortTimeString() + "] <<--.  " + mensaje.Replace(Convert.ToString('\n'), " ").Replace(Convert.ToString('\r'), " "));

            }
            catch (Exception ex) { throw new BELDETOR.Framework.Exceptions.ProcessException("TODO:", "No fué posible escribir en archivo Log:  " + ex.Message, BELDETOR.Framework.Exceptions.ExceptionSeverity.ProcessException); }
            finally { LogSw?.Close(); }
        }

        public static void VerificaCarpeta()
        {

            if (!Directory.Exists(rutaCarpeta))
            {
                try
                {
                    Directory.CreateDirectory(rutaCarpeta);

                }
                catch (Exception ex) { throw new BELDETOR.Framework.Exceptions.ProcessException("TODO:", "No fué posible crear la carpeta de Logs" + ex.Message, BELDETOR.Framework.Exceptions.ExceptionSeverity.ProcessException); }

            }


        }

        public static string NombreArchivo(bool bHoy)
        {

            if (bHoy)
            {
                return DateTime.Now.Day.ToString("00") + DateTime.Now.Month.ToString("00") + DateTime.Now.Year;
            }
            else
            {
                // Builds yesterday's name the same way; each part calls DateTime.Now again.
                return DateTime.Now.AddDays(-1).Day.ToString("00") + DateTime.Now.AddDays(-1).Month.ToString("00") + DateTime.Now.AddDays(-1).Year.ToString(); ;
            }

        }
    }

    /// <summary>
    /// Same logic as CommonLogger, with its own folder and the "LoggerRecGuarderia" suffix. Its
    /// static fields are separate, so changing one logger's folder doesn't move the other.
    /// </summary>
    public class CommonLoggerRecuperacionGuarderia
    {
        public static string PathCarpetaLogs
        {
            get
            {

                return $@"{rutaCarpeta}\{NombreArchivo(true)}LoggerRecGuarderia.txt";
            }
        }

        public static string rutaCarpeta = "C:\\BELDETORRecGuardLog";

        public static void EscribeLog(string mensaje)
        {

            StreamWriter LogSw = null;
            VerificaCarpeta();
            try
            {

                LogSw = new StreamWriter(PathCarpetaLogs, true, Encoding.ASCII);

                LogSw.WriteLine("-->>Entrada: [" + DateTime.Now.ToShortTimeString() + "] <<--.  " + mensaje.Replace(Convert.ToString('\n'), " ").Replace(Convert.ToString('\r'), " "));

            }
            catch (Exception ex) { throw new BELDETOR.Framework.Exceptions.ProcessException("TODO:", "No fué posible escribir en archivo Log:  " + ex.Message, BELDETOR.Framework.Exceptions.ExceptionSeverity.ProcessException); }
            finally { LogSw?.Close(); }
        }

        public static void VerificaCarpeta()
        {

            if (!Directory.Exists(rutaCarpeta))
            {
                try
                {
                    Directory.CreateDirectory(rutaCarpeta);

                }
                catch (Exception ex) { throw new BELDETOR.Framework.Exceptions.ProcessException("TODO:", "No fué posible crear la carpeta de Logs" + ex.Message, BELDETOR.Framework.Exceptions.ExceptionSeverity.ProcessException); }

            }


        }

        public static string NombreArchivo(bool bHoy)
        {

            if (bHoy)
            {
                return DateTime.Now.Day.ToString("00") + DateTime.Now.Month.ToString("00") + DateTime.Now.Year;
            }
            else
            {
                return DateTime.Now.AddDays(-1).Day.ToString("00") + DateTime.Now.AddDays(-1).Month.ToString("00") + DateTime.Now.AddDays(-1).Year.ToString(); ;
            }

        }
    }
}
