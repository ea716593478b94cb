using System;
using System.Linq;
using System.Text;
using System.IO;
using System.Web.Services.Protocols;
using System.Xml;
using System.Security.Cryptography;

namespace IxdeVio.Web.Service
{
    public class Class1
    {
         
    }

    #region "Transformaciones de encripción XML SOAP Extension"
    internal class SoapEncryptionExtension : SoapExtension
    {
        #region "Variables miembro de la clase"

        private Stream m_oldStream = null;
        private Stream m_newStream = null;
        private byte[] m_key = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES");
        private byte[] m_IV = Encoding.ASCII.GetBytes("IV_PLACE");
        private bool m_logSOAPMessage = false;
        private string m_logFileName = string.Empty;
        private EncryptMode m_encrypt;
        private Target m_SOAPTarget;

        #endregion

        #region "Métodos derivados SOAP Extension"

        /// <summary>
        /// Regresa un inicializador, no utilizado en este caso
        /// </summary>
        /// <param name="serviceType">Tipo del servicio</param>
        /// <returns>Siempre null</returns>
        public override object GetInitializer(Type serviceType)
        {
            return null;
        }

        /// <summary>
        /// Regresa un inicializador des-serializando la información del atributo de la extensión
        /// </summary>
        /// <param name="methodInfo">Información del método</param>
        /// <param name="attribute">Atributo de la extensión</param>
        /// <returns>El atributo de la extensión</returns>
        public override object GetInitializer(LogicalMethodInfo methodInfo, SoapExtensionAttribute attribute)
        {
            return (SoapEncryptionExtensionAttribute)attribute;
        }

        /// <summary>
        /// Realiza la inicialización de los miembros de la clase de extensión con los valores
        /// del atributo
        /// </summary>
        /// <param name="initializer">Atributo de la extensión</param>
        public override void Initialize(object initializer)
        {
            SoapEncryptionExtensionAttribute soapExtensionAttribute = (SoapEncryptionExtensionAttribute)initializer;
            m_logSOAPMessage = soapExtensionAttribute.LogSOAPMessage;
            m_logFileName = soapExtensionAttribute.LogFileName;
            m_encrypt = soapExtensionAttribute.Encrypt;
            m_SOAPTarget = soapExtensionAttribute.SOAPTarget;
        }

        /// <summary>
        /// Realiza el encadenamiento del stream
        /// </summary>
        /// <param name="stream">Stream original</param>
        /// <returns>Nuevo stream en memoria</returns>
        public override Stream ChainStream(Stream stream)
        {
            m_oldStream = stream;
            m_newStream = new MemoryStream();
            return m_newStream;
        }

        /// <summary>
        /// Procesa el mensaje SOAP de acuerdo a la configuración de la extensión
        /// </summary>
        /// <param name="message">Mensaje SOAP</param>
        public override void ProcessMessage(SoapMessage message)
        {
            try
            {
                switch (message.Stage)
                {
                    case SoapMessageStage.BeforeSerialize:
                        break;
                    case SoapMessageStage.AfterSerialize:
                        EncryptSoap(message);
                        if (m_logSOAPMessage)
                            WriteLogFile((message is SoapServerMessage) ? "Response" : "Request");
                        break;
                    case SoapMessageStage.BeforeDeserialize:
                        DecryptSoap(message);
                        if (m_logSOAPMessage)
                            WriteLogFile((message is SoapServerMessage) ? "Request" : "Response");
                        break;
                    case SoapMessageStage.AfterDeserialize:
                        break;
                    default:
                        throw new Exception("Estado de mensaje SOAP no válido.");
                }
            }
            catch (Exception exSoap)
            {
                throw exSoap;
            }
        }

        #endregion

        /// <summary>
        /// Encripta el mensaje SOAP
        /// </summary>
        /// <param name="message">Mensaje SOAP</param>
        private void EncryptSoap(SoapMessage message)
        {
            m_newStream.Position = 0;

            if (EncryptMode.Message == m_encrypt ||
                (EncryptMode.Request == m_encrypt && (message is SoapClientMessage)) ||
                (EncryptMode.Response == m_encrypt && (message is SoapServerMessage)))
            {
                CryptoSoap(EncryptTextNode, GetXPathQueryByTarget(), m_newStream);
            }

            Copy(m_newStream, m_oldStream);
        }

        /// <summary>
        /// Desencripta el mensaje SOAP
        /// </summary>
        /// <param name="message">Mensaje SOAP</param>
        private void DecryptSoap(SoapMessage message)
        {
            if (EncryptMode.Message == m_encrypt ||
                (EncryptMode.Response == m_encrypt && (message is SoapClientMessage)) ||
                (EncryptMode.Request == m_encrypt && (message is SoapServerMessage)))
            {
                MemoryStream ms = new MemoryStream();
                Copy(m_oldStream, ms);
                CryptoSoap(DecryptTextNode, GetXPathQueryByTarget(), ms);
            }
            else
            {
                Copy(m_oldStream, m_newStream);
                m_newStream.Position = 0;
            }
        }

        /// <summary>
        /// Obtiene el query de búsqueda de nodos con base en el valor del atributo
        /// "SOAPTarget" de la extensión
        /// </summary>
        /// <returns>Query XPath del nodo a transformar</returns>
        private string GetXPathQueryByTarget()
        {
            string xpathQuery = string.Empty;

            switch (m_SOAPTarget)
            {
                case Target.Envelope:
                    xpathQuery = "/soap:Envelope";
                    break;
                case Target.Header:
                    xpathQuery = "/soap:Envelope/soap:Header";
                    break;
                case Target.Body:
                    xpathQuery = "/soap:Envelope/soap:Body";
                    break;
                default:
                    throw new Exception("Target no válido.");
            }

            return xpathQuery;
        }

        /// <summary>
        /// Realiza la transformación de encriptación sobre el mensaje SOAP utilizando 
        /// las xpath queries para buscar nodos específicos y remplazarlos por sus valores
        /// encriptados
        /// </summary>
        /// <param name="cryptoSoapDelegate">Transformación a aplicar al contenido del nodo</param>
        /// <param name="xpath">Query XPath del nodo</param>
        /// <param name="stream">Stream con el mensaje SOAP</param>
        private void CryptoSoap(CryptoSoapDelegate cryptoSoapDelegate, string xpath, Stream stream)
        {
            try
            {
                XmlDocument xmlDoc = new XmlDocument();
                XmlNamespaceManager xmlNs = null;
                XmlNode envelopeNode = null;
                stream.Position = 0;

                xmlDoc.Load(stream);
                xmlNs = new XmlNamespaceManager(xmlDoc.NameTable);
                xmlNs.AddNamespace("soap", "http://schemas.xmlsoap.org/soap/envelope/");

                envelopeNode = xmlDoc.SelectSingleNode(xpath, xmlNs);

                if (envelopeNode != null)
                    envelopeNode.InnerXml = cryptoSoapDelegate(envelopeNode.InnerXml);

                m_newStream.Position = 0;
                xmlDoc.Save(m_newStream);
                m_newStream.Position = 0;
            }
            catch (Exception exAux)
            {
                throw exAux;
            }
        }

        /// <summary>
        /// Realiza la encriptación sobre el texto recibido
        /// </summary>
        /// <param name="text">Texto a encriptar</param>
        /// <returns>Texto encriptado en Base64</returns>
        public string EncryptTextNode(string text)
        {
            string strValue = string.Empty;

            try
            {
                TripleDESCryptoServiceProvider mCrypt = new TripleDESCryptoServiceProvider();
                MemoryStream msEncrypyt = new MemoryStream();
                CryptoStream encStream = new CryptoStream(msEncrypyt, mCrypt.CreateEncryptor(m_key, m_IV), CryptoStreamMode.Write);
                StreamWriter sw = new StreamWriter(encStream);

                sw.Write(text);
                sw.Flush();
                sw.Close();
                encStream.Close();
                msEncrypyt.Close();

                strValue = Convert.ToBase64String(msEncrypyt.ToArray());
            }
            catch (Exception exAux)
            {
                strValue = exAux.Message;
            }

            return strValue;
        }

        /// <summary>
        /// Realiza la desencriptación sobre el texto recibido
        /// </summary>
        /// <param name="text">Texto encriptado en Base64</param>
        /// <returns>Texto desencriptado</returns>
        public string DecryptTextNode(string text)
        {
            string strValue = string.Empty;

            try
            {
                TripleDESCryptoServiceProvider mCrypt = new TripleDESCryptoServiceProvider();
                MemoryStream msEncrypyt = new MemoryStream(Convert.FromBase64String(text));
                CryptoStream encStream = new CryptoStream(msEncrypyt, mCrypt.CreateDecryptor(m_key, m_IV), CryptoStreamMode.Read);
                StreamReader sr = new StreamReader(encStream);

                strValue = sr.ReadToEnd();

                sr.Close();
                encStream.Close();
                msEncrypyt.Close();
            }
            catch (Exception exAux)
            {
                throw exAux;
            }

            return strValue;
        }

        /// <summary>
        /// Realiza una bitácora del mensaje SOAP
        /// </summary>
        /// <param name="messageMode">Tipo de mensaje: Request o Response</param>
        private void WriteLogFile(string messageMode)
        {
            StreamWriter W = null;

            try
            {
                if (!m_logFileName.Equals(string.Empty))
                {
                    FileStream fs = new FileStream(m_logFileName, FileMode.Append);
                    W = new StreamWriter(fs);

                    W.WriteLine(string.Format("********************* Envío {0} realizado a {1} *********************", messageMode, DateTime.Now.ToString()));
                    W.Flush();

                    m_newStream.Position = 0;
                    Copy(m_newStream, fs);

                    fs.Flush();
                    W.Write("\r\n");
                    m_newStream.Position = 0;
                }
            }
            catch (Exception exAux)
            {
                throw exAux;
            }
            finally
            {
                if (W != null)
                    W.Close();
            }
        }

        /// <summary>
        /// Realiza una copia exacta del stream recibido al stream de destino
        /// </summary>
        /// <param name="from">Stream de origen</param>
        /// <param name="to">Stream de destino</param>
        private void Copy(Stream from, Stream to)
        {
            try
            {
                StreamReader R = new StreamReader(from);
                StreamWriter W = new StreamWriter(to);

                W.Write(R.ReadToEnd());
                W.Flush();
            }
            catch (Exception exAux)
            {
                throw exAux;
            }
        }
    }
    #endregion

    #region "Atributos de la extensión de transformaciones de encripción XML SOAP"
    /// <summary>
    /// Atributo de configuración para el uso de la extensión de encripción de
    /// mensajes SOAP
    /// </summary>
    [AttributeUsage(AttributeTargets.Method)]
    internal class SoapEncryptionExtensionAttribute : SoapExtensionAttribute
    {
        #region "Variables miembro de la clase"

        private int m_priority = 0;
        private bool m_logSOAPMessage = false;
        private string m_logFileName = string.Empty;
        private EncryptMode m_encrypt;
        private Target m_SOAPTarget;

        #endregion

        #region "Propiedades para el acceso a los miembros de la clase"

        /// <summary>
        /// Determina la prioridad de esta extensión respecto a otras extensiones
        /// que también se van a aplicar a este método de servicio en particular.
        /// </summary>
        public override int Priority
        {
            set { m_priority = value; }
            get { return m_priority; }
        }

        /// <summary>
        /// Proporciona la clase que implementa esta extensión.
        /// </summary>
        public override Type ExtensionType
        {
            get { return typeof(SoapEncryptionExtension); }
        }

        /// <summary>
        /// Indica si loguear o no el mensaje SOAP
        /// </summary>
        public bool LogSOAPMessage
        {
            set { m_logSOAPMessage = value; }
            get { return m_logSOAPMessage; }
        }

        /// <summary>
        /// Define el nombre del archivo de bitácora 
        /// </summary>
        public string LogFileName
        {
            set { m_logFileName = value; }
            get { return m_logFileName; }
        }

        /// <summary>
        /// Determina si encriptar el envío, la respuesta, o ambos
        /// </summary>
        public EncryptMode Encrypt
        {
            set { m_encrypt = value; }
            get { return m_encrypt; }
        }

        /// <summary>
        /// Determina sobre que target XML SOAP realizar las transformaciones de encripción
        /// </summary>
        public Target SOAPTarget
        {
            set { m_SOAPTarget = value; }
            get { return m_SOAPTarget; }
        }

        #endregion
    } 
    #endregion
}
