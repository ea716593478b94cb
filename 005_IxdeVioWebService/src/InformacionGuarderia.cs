/*
 * Looks up the local unit once, during construction, through WebServicesBuscarUnidadCmd, then
 * exposes its four keys and an encrypted application id built from them. Failures are not thrown;
 * callers read them from GetListException.
 */
using BELDETOR.Dto;
using BELDETOR.Command.WebServices;
using BELDETOR.Framework.Exceptions;

namespace IxdeVio.Web.Service
{
    /// <summary>
    /// Obtiene las claves de la unidad y el identificador encriptado de la aplicación
    /// </summary>
    public class InformacionGuarderia
    {
        private string idApp;
        private ExceptionList listException = new ExceptionList();
        private string claveNumUnidad = string.Empty;
        private string claveEsquema = string.Empty;
        private string claveLocalidad = string.Empty;
        private string claveDelegacion = string.Empty;
        private string cCapiCom = string.Empty;

        public ExceptionList GetListException()
        {
            return listException;
        }

        public InformacionGuarderia()
        {
            UnidadDto unidadDto = new UnidadDto();
            WebServicesBuscarUnidadCmd buscarUnidadCmd = new WebServicesBuscarUnidadCmd(unidadDto);
            // Execute returns the error list, which replaces the empty list created with the
            // field.
            listException = buscarUnidadCmd.Execute();

            // On any error the four keys stay empty strings and IdApp stays null.
            if (listException.Count == 0)
            {
                unidadDto = buscarUnidadCmd.GetResult();
                claveEsquema = unidadDto.sCveEsquema;
                claveLocalidad = unidadDto.sCveLocalidad;
                claveDelegacion = unidadDto.sCveDelegacion;
                claveNumUnidad = unidadDto.sCveNumeroUnidad;
                // The order matters: unit number, scheme, locality and delegation are joined with
                // no separators and then encrypted, so the same unit always yields the same IdApp.
                idApp = CustomEncryption.Encryption(ClaveNumUnidad + ClaveEsquema + ClaveLocalidad + ClaveDelegacion, EncryptionType.Encrypt);
            }
        }

        public string ClaveNumUnidad
        {
            get { return claveNumUnidad; }
        }

        public string ClaveEsquema
        {
            get { return claveEsquema; }
        }

        public string ClaveLocalidad
        {
            get { return claveLocalidad; }
        }

        public string ClaveDelegacion
        {
            get { return claveDelegacion; }
        }

        public string IdApp
        {
            get { return idApp; }
        }

        public string CCapiCom_Firma
        {
            get { return cCapiCom; }
        }
    }
}
