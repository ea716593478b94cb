using System;
using System.Collections.Generic;
using Neurotec.Biometrics;
using Neurotec.Licensing;

namespace BELDETOR.Biometria
{
    /// <summary>
    /// Licences of the fingerprint SDK, the result codes the capture writes at the head of its
    /// '@'-separated status text, and the subject view of a stored template.
    /// </summary>
    public static class Utils
    {
        /// <summary>
        /// Result codes. 0 (OBTENCION_HUELLA_OK) is a print taken; 1 (CAPTURA_INCORRECTA) a print that is
        /// already stored.
        /// </summary>
        public enum ErrorHuella
        {
            Identificado = 0,
            Enrolamiento_Con_Duplicado_Encontrado = 1,
            Enrolamiento_Sin_Id = 2,
            No_Identificado = 3,
            Identificacion_Cancelada = 4,
            Error_Dispositivo = 5
        }

        /// <summary>The licence server of the SDK on this machine.</summary>
        private const string LicenseAddress = "/local";
        private const string LicensePort = "5000";

        /// <summary>Obtains each licence from the licence server; throws when one is refused.</summary>
        public static void ObtainLicenses(IList<string> licenses)
        {
            foreach (string license in licenses)
            {
                if (!NLicense.ObtainComponents(LicenseAddress, LicensePort, license))
                {
                    throw new ApplicationException(string.Format("Licencia no disponible: {0}", license));
                }
            }
        }

        public static void ReleaseLicenses(IList<string> licenses)
        {
            foreach (string license in licenses)
            {
                NLicense.ReleaseComponents(license);
            }
        }

        /// <summary>The given description, or the code's own when it is empty.</summary>
        public static string GetErrorDescription(ErrorHuella errorCode, string defaultDescription)
        {
            if (!string.IsNullOrEmpty(defaultDescription))
            {
                return defaultDescription;
            }
            switch (errorCode)
            {
                case ErrorHuella.Identificado:
                    return "Huella digitalizada correctamente.";
                case ErrorHuella.Enrolamiento_Con_Duplicado_Encontrado:
                    return "La huella ya está registrada.";
                case ErrorHuella.Enrolamiento_Sin_Id:
                    return "No se indicó la CURP de la persona.";
                case ErrorHuella.No_Identificado:
                    return "Huella no identificada.";
                case ErrorHuella.Identificacion_Cancelada:
                    return "Identificación cancelada.";
                default:
                    return "Error en el lector biométrico.";
            }
        }

        /// <summary>A subject holding one finger, whose image is drawn from the stored template.</summary>
        public static NSubject GetSubjectFromTemplate(byte[] template)
        {
            NSubject subject = new NSubject();
            subject.SetTemplateBuffer(template);
            return subject;
        }
    }
}
