using System;
using System.Text.RegularExpressions;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// This static class contains a set of methods used in validation
    /// </summary>
    public static class ValidationUtils
    {
        public const String RegExNumero = @"\d";
        public const String RegExTexto = "^[A-ZÑa-zñ0-9 ./,-]+$";

        /// <summary>
        /// Permite validar si el texto cumple con un patrón
        /// </summary>
        public static Boolean ValidarTexto(String texto, string patron)
        {
            Boolean validado = true;
            Regex pattern = new Regex(patron);
            if (!pattern.IsMatch(texto))
            {
                validado = false;
            }
            return validado;
      
        }
    }
}
