/*
 * Appends one line per call to a text file in rutaCarpeta: EscribeLog first has VerificaCarpeta
 * create the folder if absent, then opens the file for appending, writes the entry and closes the
 * writer in finally. Folder or write failures surface as ProcessException carrying the underlying
 * message.
 */
using System;
using System.IO;
using System.Text;

namespace BELDETOR.Framework.Logger
{
    /// <summary>
    /// Behaves like CommonLogger, with its own folder and file suffix: the log of the checks of a
    /// child's other requests during enrollment (Inscripcion commands).
    /// </summary>
    public class CommonLoggerTramite
    {
        public static string PathCarpetaLogs
        {
            get
            {

                return $@"{rutaCarpeta}\{CommonLogger.NombreArchivo(true)}LoggerTramite.txt";
            }
        }

        public static string rutaCarpeta = "C:\\BELDETORTramiteLog";

        public static void EscribeLog(string mensaje)
        {

            StreamWriter LogSw = null;
            // Outside the try, so a folder failure reaches the caller without being wrapped again
            // by the catch below.
            VerificaCarpeta();
            try
            {

                // Append mode keeps earlier entries across calls.
                LogSw = new StreamWriter(PathCarpetaLogs, true, Encoding.ASCII);

                // Newlines become spaces so each entry stays on one line: "a\r\nb" is written as
                // "a  b"; the time carries no date.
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
    }
}
