/*
 * Serializable set of account fields (user, password, names and two mail addresses). It does not
 * derive from BaseDto, so it carries no flag or message.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class CrearCuentaDtoSync
    {
        public String Usuario { get; set; }
        public String Contrasena { get; set; }
        public String Nombre { get; set; }
        public String PrimerApellido { get; set; }
        public String SegundoApellido { get; set; }
        public String CorreoPersonal { get; set; }
        public String CorreoUnidad { get; set; }
    }
}
