using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Runtime.InteropServices;
using System.Security.Cryptography.Pkcs;
using System.Security.Cryptography.X509Certificates;
using System.Reflection;
using System.Collections.Generic;

namespace BELDETOR.Framework.Cryptography
{
    /// <summary>
    /// Signs files and strings as SHA-512 CMS using a certificate file plus a separate encrypted
    /// PKCS #8 key file, and reads certificate dates and key passwords.
    /// </summary>
    public class Cryptography
    {

        public Cryptography()
        {

        }

        /// <summary>
        /// Procesa el archivo y genera el objeto en Base64 de la firma digital
        /// siguiendo el estandar CMS.
        /// </summary>
        /// <param name="inputFile">Nombre del archivo a procesar</param>
        /// <param name="sPathCert">Nombre del archivo con el certificado</param>
        /// <param name="sPathKey">Nombre del archivo con la llave privada</param>
        /// <param name="sPassword">Palabra Clave para abrir la llave privada</param>
        /// <returns>Cadena Base64 con la firma digital</returns>
        public string SignFile(string inputFile, string sPathCert, string sPathKey, string sPassword)
        {
            // What gets signed is the Base64 text of the input file, not its raw bytes, so a
            // verifier must compare against that text. Temp files sit beside the entry assembly,
            // so that folder must be writable and an entry assembly must exist.
            string FileOut = "";
            string inputFileB64 = "";
            inputFileB64 = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) + "\\" + "BASE64X509" + Guid.NewGuid().ToString("N") + ".tmp";
            //Convertir el archivo a BASE64
            Bin2Base64(inputFile, inputFileB64);
            // Bin2Base64 has already run outside the try, so its failure reaches the caller with
            // its own "(B64)" message instead of the wrapper below.
            FileOut = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) + "\\" + "CAPIX509" + Guid.NewGuid().ToString("N") + ".tmp";
            try
            {
                //Load des archivos in certificates 
                X509Certificate2 cert = LoadCertificate(sPathCert, sPathKey, sPassword);
                return SignData(inputFileB64, FileOut, cert);
            }
            catch (Exception e)
            {
                // Wraps e.ToString(), so the message carries the inner stack trace, unlike the
                // other wrappers here, which keep only e.Message.
                throw new Exception("Error al procesar el archivo FIRMA:  " + e.ToString());
            }
            finally
            {
                // Both temp files are removed whether signing succeeded or not. The signature is
                // returned as a string, so FileOut is only an intermediate copy.
                if (File.Exists(FileOut))
                {
                    File.Delete(FileOut);
                }

                if (File.Exists(inputFileB64))
                {
                    File.Delete(inputFileB64);
                }
            }
        }


        /// <summary>
        /// Procesa una cadena y regresa la cadena con la firma digital.
        /// </summary>
        /// <param name="sText">Cadena a firmar</param>
        /// <param name="sPathCer">Ruta del archivo Cer</param>
        /// <param name="sPathKey">Ruta del archivo Key</param>
        /// <param name="sPassword">Clave de acceso</param>
        public string SingString(string sText, string sPathCer, string sPathKey, string sPassword)
        {
            // Writes the text to a temp file and signs that through SignFile. Any failure is
            // caught here: the temp file is removed and an empty string is returned, so callers
            // must treat "" as failure.
            string sPathFile = "";
            System.Random rnd = new System.Random();
            string localPath = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);

            string signedFile = "";

            try
            {
                sPathFile = localPath + "/" + rnd.Next(10000).ToString() + ".tmp";
                WriteOutputFile(sPathFile, sText);
                signedFile = SignFile(sPathFile, sPathCer, sPathKey, sPassword);
                File.Delete(sPathFile);
            }
            catch (Exception e)
            {
                if (File.Exists(sPathFile))
                {
                    File.Delete(sPathFile);
                }
            }

            return signedFile;
        }

        /// <summary>
        /// Procesa el archivo y genera el objeto en base a la firma digital
        /// siguiendo el estandar CMS.
        /// </summary>
        /// <param name="inputFile">Nombre del archivo a procesar</param>
        /// <param name="outputFile">Nombre del archivo de salida</param>
        /// <param name="signingCert">Objeto con el certificado y llave			privada</param>
        /// <returns>Cadena Base64 con la firma digital</returns>
        public string SignData(string inputFile, string outputFile, X509Certificate2 signingCert)
        {
            // The content is embedded in the CMS rather than detached, so the Base64 result
            // carries both the data and the signature. EndCertOnly puts only the signer's
            // certificate inside, not its chain.
            string signedFile = string.Empty;
            //'Leemos el archivo de enrtada
            try
            {
                // ReadInputFile throws if the file is missing, which surfaces through the wrapper
                // below.
                ContentInfo contentInfo = new ContentInfo(ReadInputFile(inputFile));
                //'Codificamos el contenido
                EnvelopedCms envelopedCms = new EnvelopedCms(contentInfo);
                //'Leemos la información
                SignedCms signedFileContent = new SignedCms(contentInfo);
                //'Inicializamos los parametros
                CmsSigner cmsSigner = new CmsSigner(signingCert);
                //'Seleccionamos el SHA512
                Oid oidSignMethod = new Oid("SHA512");
                //'Asignamos al método de Firma
                cmsSigner.DigestAlgorithm = oidSignMethod;
                //'Incluye el certificado firmante
                cmsSigner.IncludeOption = X509IncludeOption.EndCertOnly;
                //'Se firma el contenido con los datos proporcionados
                signedFileContent.ComputeSignature(cmsSigner);
                //'Se codifican los datos...
                byte[] bytSignedData = signedFileContent.Encode();
                signedFile = Convert.ToBase64String(bytSignedData);
                IntPtr p = Marshal.StringToBSTR(Convert.ToBase64String(bytSignedData));
                //'Se escribe en archivo la firma
                WriteOutputFile(outputFile, signedFile);
            }
            catch (Exception e)
            {
                // Only e.Message is kept, so the inner stack trace is lost.
                throw new Exception("ERROR Cryptography. No se puede escribir una firma digital al archivo:  " + e.Message);
            }
            return signedFile;
        }


        #region "Metodos Certificado"
        /// <summary>
        /// Obtiene certificado en formato Base64
        /// </summary>
        /// <param name="sPathCer">Ruta del archivo Cer</param>
        /// <version>1.0</version>
        public string CertificateToBase64(string sPathCer)
        {
            // Base64 of the certificate file bytes exactly as stored.
            return Convert.ToBase64String(ReadInputFile(sPathCer));
        }

        /// <summary>
        /// Validez desde
        /// </summary>
        /// <param name="sPathCer">Ruta del archivo Cer</param>
        /// <param name="sPassword">Clave de acceso</param>
        /// <version>1.0</version>
        public DateTime ValidSince(string sPathCer, string sPassword)
        {
            // NotBefore is returned in local time.
            X509Certificate2 certificate = new X509Certificate2(sPathCer, sPassword);
            return certificate.NotBefore;
        }

        /// <summary>
        /// Validez hasta
        /// </summary>
        /// <param name="sPathCer">Ruta del archivo Cer</param>
        /// <param name="sPassword">Clave de acceso</param>
        /// <version>1.0</version>
        public DateTime ValidTo(string sPathCer, string sPassword)
        {
            // NotAfter is likewise in local time.
            X509Certificate2 certificate = new X509Certificate2(sPathCer, sPassword);
            return certificate.NotAfter;
        }

        /// <summary>
        /// Permite validar si la contraseña es la correcta para la llave privada .KEY
        /// </summary>
        /// <param name="pathKey">Ruta del archivo y su extensión .KEY</param>
        /// <param name="password">Clave de acceso o contraseña</param>
        /// <remarks>Retorna verdadero si la contraseña es correcta y falso si es incorrecta</remarks>
        public bool ValidPassword(string pathKey, string password)
        {
            // A missing key file, a wrong password, an unexpected layout and a decryption error
            // all give null here. Every such case reads as false, and nothing is thrown.
            RSACryptoServiceProvider RSAcsp = OpenKeyFile(pathKey, password);

            if (RSAcsp == null)
            {
                return false;
            }
            else
            {
                return true;
            }
        }
        #endregion



        /// <summary>
        /// Carga certificate digital en RAM
        /// </summary>
        /// <returns>Retorna el certificado en memoria RAM</returns>
        private X509Certificate2 LoadCertificate(string sPathCer, string sPathKey, string sPassword)
        {
            // Loads the certificate, decrypts the key file with the same password, and attaches
            // that key to the certificate so CmsSigner can sign with it.
            try
            {
                X509Certificate2 CertX509 = new X509Certificate2(sPathCer, sPassword);
                //'Asigna la llave privada
                RSACryptoServiceProvider RSAcsp = OpenKeyFile(sPathKey, sPassword);
                // Null covers a missing file, a wrong password and a malformed key alike, so they
                // all share this one message.
                if (RSAcsp == null)
                {
                    throw new Exception("LoadCertificate: Error Cargar La Llave Privada.");
                }

                // Set up the RSACryptoServiceProvider properly in a machine context using 512 bit keys.
                CspParameters cp = new CspParameters();
                // A fresh GUID container name keeps concurrent calls from sharing or overwriting
                // one key container in the machine store.
                cp.KeyContainerName = string.Format("MyPrefix {{{0}}}", Guid.NewGuid());
                cp.Flags = CspProviderFlags.UseMachineKeyStore;
                RSACryptoServiceProvider myRSA = new RSACryptoServiceProvider(Convert.ToInt16(512), cp);
                // Keeps the imported key from being left in the machine store once the provider is
                // released.
                myRSA.PersistKeyInCsp = false;
                // Passing true exports the private parameters too, not just the public key.
                myRSA.ImportCspBlob(RSAcsp.ExportCspBlob(true));
                //' Add it to the certificate, so that it can be used for signing and signature verification
                // Mono refuses the PrivateKey setter (PlatformNotSupportedException); CopyWithPrivateKey attaches the same key.
                CertX509 = CertX509.CopyWithPrivateKey(new LlaveSinRelleno(myRSA.ExportParameters(true)));
                return CertX509;
            }
            catch (Exception e)
            {
                throw new Exception("LoadCertificate: Error Cargar el certificado verificar su certificado digital. " + e.Message);
            }
        }

        /// <summary>
        /// The key's values without leading zero bytes. Mono exports each private value padded to
        /// its full length, and its native certificate store drops a key whose padded value then
        /// starts with a zero byte (a private exponent one byte shorter than the modulus, say), so
        /// the certificate would sign with no private key.
        /// </summary>
        private sealed class LlaveSinRelleno : RSA
        {
            private readonly RSAParameters parametros;

            public LlaveSinRelleno(RSAParameters llave)
            {
                Func<byte[], byte[]> sinCeros = valor => valor.SkipWhile(b => b == 0).ToArray();
                parametros = new RSAParameters
                {
                    Modulus = sinCeros(llave.Modulus), Exponent = sinCeros(llave.Exponent), D = sinCeros(llave.D),
                    P = sinCeros(llave.P), Q = sinCeros(llave.Q), DP = sinCeros(llave.DP), DQ = sinCeros(llave.DQ),
                    InverseQ = sinCeros(llave.InverseQ)
                };
            }

            public override RSAParameters ExportParameters(bool includePrivateParameters)
            {
                return includePrivateParameters ? parametros : new RSAParameters { Modulus = parametros.Modulus, Exponent = parametros.Exponent };
            }

            public override void ImportParameters(RSAParameters parameters)
            {
                throw new NotSupportedException();
            }
        }
        /// <summary>
        /// Convierte un archivo Binario a tipo Base64
        /// </summary>
        /// <param name="InputFile">Archivo de entrada</param>
        /// <param name="OutputFile">Archivo de salida 64</param>
        private void Bin2Base64(string InputFile, string OutputFile)
        {
            try
            {
                // Reads the whole file in one call, so it must fit in an int-sized array. Base64
                // output is about 4/3 of the input; for example, 3 bytes become 4 characters.
                BinaryReader reader = new BinaryReader(new FileStream(InputFile, FileMode.Open));

                byte[] content = reader.ReadBytes((int)reader.BaseStream.Length);
                reader.Close();
                string text = Convert.ToBase64String(content);

                //' Se escribe el archivo de salida
                WriteOutputFile(OutputFile, text);
            }
            catch (Exception e)
            {
                throw new Exception("Error al procesar el archivo (B64):  " + e.Message);
            }
        }


        /// <summary>
        /// Lee un archivo binario
        /// </summary>
        /// <param name="inputFile">Nombre del archivo</param>
        /// <returns>Bytes del archivo</returns>
        private byte[] ReadInputFile(string inputFile)
        {
            // FileMode.Open throws when the file is missing, unlike GetFileBytes, which returns
            // null.
            BinaryReader reader = new BinaryReader(new FileStream(inputFile, FileMode.Open));
            byte[] content = reader.ReadBytes((int)reader.BaseStream.Length);
            reader.Close();
            return content;
        }

        /// <summary>
        /// Escribe un archivo de texto con los datos ingresados
        /// </summary>
        /// <param name="outputFile">Archivo acutal</param>
        /// <param name="outputData">Datos del texto que se escribira</param>
        private void WriteOutputFile(string outputFile, string outputData)
        {
            try
            {
                // FileMode.Create overwrites any existing file. StreamWriter writes UTF-8 without
                // a byte order mark, so non-ASCII characters in a signed string become multi-byte
                // sequences.
                FileStream stream = new FileStream(outputFile, FileMode.Create, FileAccess.Write);
                StreamWriter writer = new StreamWriter(stream);
                writer.Write(outputData);
                writer.Close();
            }
            catch (Exception e)
            {
                throw new Exception("Error al escribir el archivo de salida:  " + e.Message);
            }
        }

        # region "Metodos key"

        /// <summary>
        /// Abreleve privada ingresada path
        /// </summary>
        /// <param name="filename">Ruta del archivo</param>
        /// <param name="pPassword">Contraseña</param>
        /// <returns>Retorna la llave privada</returns>
        private RSACryptoServiceProvider OpenKeyFile(string filename, string pPassword)
        {
            // Returns null rather than throwing for a missing file or any decode failure, so
            // callers test for null.
            RSACryptoServiceProvider CLavePrivada = null;
            byte[] buffer = GetFileBytes(filename);
            if (buffer == null)
            {
                return null;
            }
            else
            {
                CLavePrivada = DecodePrivateKeyInfo(buffer, pPassword);
                if ((CLavePrivada != null))
                {
                    return CLavePrivada;
                }
                else
                {
                    return null;
                }
            }
        }
        private static byte[] GetFileBytes(string filename)
        {
            if (!File.Exists(filename))
                return null;

            Stream inFile = new FileStream(filename, FileMode.Open);

            // The int cast caps the readable file size at int.MaxValue.
            int fileLen = (int)inFile.Length;
            byte[] rbindata = new byte[fileLen];
            inFile.Seek(0, SeekOrigin.Begin);
            inFile.Read(rbindata, 0, fileLen);
            inFile.Close();
            return rbindata;
        }
        private static RSACryptoServiceProvider DecodePrivateKeyInfo(byte[] encpkcs8, string pPassword)
        {
            // Walks the DER bytes of an encrypted PKCS #8 key by hand. The outer SEQUENCE must use
            // the 0x81 or 0x82 length form, and the lengths themselves are skipped, not checked.
            // Any exception, including reading past the end, becomes null.
            Byte[] SeqOID = new Byte[] { 0x06, 0x09, 42, 0x86, 0x48, 0x86, 0xF7, 13, 1, 5, 13 };
            Byte[] SeqOID1 = new Byte[] { 0x06, 0x09, 42, 0x86, 0x48, 0x86, 0xF7, 13, 1, 5, 12 };
            Byte[] SeqOID2 = new Byte[] { 6, 8, 42, 0x86, 0x48, 0x86, 0xF7, 13, 3, 7 };
            Byte[] IV = new Byte[10];
            Byte[] SeqOID3 = new Byte[11];
            byte[] salt;
            byte[] encryptedkey;
            int saltsize, ivsize, encryptedkeysize, count;
            MemoryStream mem = new MemoryStream(encpkcs8);
            int lenstream = (int)mem.Length;
            BinaryReader binr = new BinaryReader(mem);    //wrap Memory Stream with BinaryReader for easy reading
            byte bt = 0;
            ushort twobytes = 0;

            try
            {
                twobytes = binr.ReadUInt16();
                if (twobytes == 0x8130)	//data read as little endian order (actual data order for Sequence is 30 81)
                { binr.ReadByte(); }	//advance 1 byte
                else if (twobytes == 0x8230)
                { binr.ReadInt16(); }	//advance 2 bytes
                else
                { return null; }

                // Unlike the outer header, inner headers in another form are not rejected. The
                // bytes stay in place and the next comparison decides.
                twobytes = binr.ReadUInt16();
                if (twobytes == 0x8130)	//inner sequence
                { binr.ReadByte(); }	//advance 1 byte
                else if (twobytes == 0x8230)
                { binr.ReadInt16(); }	//advance 2 bytes

                SeqOID3 = binr.ReadBytes(11);
                if (!CompareBytearrays(SeqOID3, SeqOID))	//Ensure encryption algorithm is PBES2(PKCS #5)
                    return null;

                twobytes = binr.ReadUInt16();
                if (twobytes == 0x8130)	//inner sequence for parameters
                { binr.ReadByte(); }	//advance 1 byte
                else if (twobytes == 0x8230)
                { binr.ReadInt16(); }	//advance 2 bytes

                twobytes = binr.ReadUInt16();
                if (twobytes == 0x8130)
                { binr.ReadByte(); }
                else if (twobytes == 0x8230)
                { binr.ReadInt16(); }

                SeqOID3 = binr.ReadBytes(11);
                if (!CompareBytearrays(SeqOID3, SeqOID1))	//Ensure encryption algorithm is PBKDF2 (PKCS #5)
                    return null;

                twobytes = binr.ReadUInt16();
                if (twobytes == 0x8130)	//inner-inner sequence for parameters
                { binr.ReadByte(); }	//advance 1 byte
                else if (twobytes == 0x8230)
                { binr.ReadInt16(); }	//advance 2 bytes

                bt = binr.ReadByte();
                if (bt != 0x04) //Expect Octet String
                    return null;
                // The salt length is a single byte, so only short-form lengths, at most 127, are
                // read correctly.
                saltsize = (int)binr.ReadByte();
                salt = binr.ReadBytes(saltsize);

                bt = binr.ReadByte();
                if (bt != 0x02) //Expect Integer for iterations
                    return null;
                // Only iteration counts one or two bytes long are accepted; anything longer
                // returns null.
                int tmp = binr.ReadByte();
                if (tmp == 0x01)                //Data is in a byte
                {
                    count = binr.ReadByte();
                }
                else if (tmp == 0x02)			//Data is in an Int16
                {
                    // This is big-endian: bytes 0x08 0x00 give 256*8+0 = 2048. C# evaluates
                    // operands left to right, so the first ReadByte is the high byte.
                    count = 256 * binr.ReadByte() + binr.ReadByte();
                }
                else
                    return null;

                twobytes = binr.ReadUInt16();
                if (twobytes == 0x8130)	//Next is inner-inner sequence for parameters
                { binr.ReadByte(); }	//advance 1 byte
                else if (twobytes == 0x8230)
                { binr.ReadInt16(); }	//advance 2 bytes

                IV = binr.ReadBytes(10);
                if (!CompareBytearrays(IV, SeqOID2))	//Ensure encryption algorithm is 3DES-CBC)
                    return null;

                bt = binr.ReadByte();
                if (bt != 0x04) //Expect Octet String
                    return null;
                // The IV length is one byte. TripleDES needs 8 bytes, and any other size fails
                // inside DecryptPBDK2, returning null.
                ivsize = (int)binr.ReadByte();
                IV = binr.ReadBytes(ivsize);

                bt = binr.ReadByte();
                if (bt != 0x04) //Expect Octet String
                    return null;
                // For example, 0x81 0xC8 gives 200, and 0x82 0x04 0xC0 gives 256*4+192 = 1216. Any
                // other byte is the length itself.
                bt = binr.ReadByte();		//Could be either size directly, or an extended size
                if (bt == 0x81)
                {
                    encryptedkeysize = (int)binr.ReadByte();
                }
                else if (bt == 0x82)
                {
                    encryptedkeysize = 256 * binr.ReadByte() + binr.ReadByte();
                }
                else
                    encryptedkeysize = bt;
                encryptedkey = binr.ReadBytes(encryptedkeysize);

                byte[] destino = DecryptPBDK2(encryptedkey, salt, IV, pPassword, count); //Decrypt into PKCS #8 format
                // Null here means decryption failed, which is how a wrong password shows up.
                if (destino == null)
                    return null;

                return DecodePrivateKeyInfo(destino); //DecodePrivateKeyInfo
            }
            catch (Exception exc)
            {				// any common exception
                return null;
            }
            finally
            {
                binr.Close();
            }
        }
        /// <summary>
        /// Parses the decrypted PrivateKeyInfo: the version, then the algorithm identifier compared
        /// byte for byte with SeqOID, then an octet string holding the RSA key.
        /// </summary>
        private static RSACryptoServiceProvider DecodePrivateKeyInfo(byte[] pkcs8)
        {
            Byte[] SeqOID = new Byte[15] { 0x30, 13, 6, 9, 42, 0x86, 0x48, 0x86, 0xF7, 13, 1, 1, 1, 5, 0 };
            Byte[] seq = new Byte[15];
            //wrap Memory Stream with BinaryReader for easy reading
            MemoryStream mem = new MemoryStream(pkcs8);
            int lenstream = (int)mem.Length;
            BinaryReader binr = new BinaryReader(mem);
            byte bt = 0;
            ushort twobytes = 0;

            try
            {
                twobytes = binr.ReadUInt16();
                //data read as little endian order (actual data order for Sequence is 30 81)
                if (twobytes == 0x8130)
                {	//advance 1 byte
                    binr.ReadByte();
                }
                else
                {
                    if (twobytes == 0x8230)
                    {	//advance 2 bytes
                        binr.ReadInt16();
                    }
                    else
                    {
                        return null;
                    }
                }
                bt = binr.ReadByte();
                if (bt != 0x02)
                    return null;

                // Read little endian, so the file bytes are 01 00: a one-byte integer holding 0.
                twobytes = binr.ReadUInt16();
                if (twobytes != 0x0001)
                    return null;

                seq = binr.ReadBytes(15);		//read the Sequence OID
                if (!CompareBytearrays(seq, SeqOID))	//make sure Sequence for OID is correct
                    return null;

                bt = binr.ReadByte();
                if (bt != 0x04) //Expect Octet String
                    return null;

                // The octet string length is skipped, and everything left in the buffer is taken
                // as the RSA key.
                bt = binr.ReadByte();		//read next byte, or next 2 bytes is 0x81 or 0x82; otherwise bt is the byte count
                if (bt == 0x81)
                { binr.ReadByte(); }
                else
                {
                    if (bt == 0x82)
                    {
                        binr.ReadUInt16();
                    }
                }
                //------ at this stage, the remaining sequence should be the RSA private key

                byte[] rsaprivkey = binr.ReadBytes((int)(lenstream - mem.Position));
                return DecodeRSAPrivateKey(rsaprivkey);
            }

            catch (Exception exc)
            {				// any common exception
                return null;
            }
            finally
            {
                binr.Close();
            }
        }
        /// <summary>
        /// Both arrays must be non-null. The lengths are compared before b is indexed.
        /// </summary>
        private static bool CompareBytearrays(byte[] a, byte[] b)
        {
            if (a.Length != b.Length)
                return false;
            int i = 0;
            foreach (byte c in a)
            {
                if (c != b[i])
                    return false;
                i++;
            }
            return true;
        }
        /// <summary>
        /// The key is 24 bytes of PBKDF2 output over the password and salt; Rfc2898DeriveBytes uses
        /// HMAC-SHA1 by default. TripleDES defaults to CBC with PKCS7 padding, and a padding error
        /// throws and is returned as null.
        /// </summary>
        private static byte[] DecryptPBDK2(byte[] edata, byte[] salt, byte[] IV, string secpswd, int iterations)
        {

            CryptoStream decrypt = null;
            try
            {
                Rfc2898DeriveBytes pdb = new Rfc2898DeriveBytes(secpswd, salt, iterations); //Generate password-derived bytes
                TripleDES alg = TripleDES.Create();
                alg.Key = pdb.GetBytes(24);
                alg.IV = IV;
                MemoryStream msDecrypt = new MemoryStream();
                decrypt = new CryptoStream(msDecrypt, alg.CreateDecryptor(), CryptoStreamMode.Write);
                decrypt.Write(edata, 0, edata.Length);
                decrypt.Flush();
                // Close flushes the final block and checks padding. ToArray still works on the
                // closed MemoryStream.
                decrypt.Close();

                return msDecrypt.ToArray();
            }
            catch (Exception exc)
            {
                Console.WriteLine("Problem decrypting: {0}", exc.Message);
                return null;
            }
        }
        /// <summary>
        /// Reads RSAPrivateKey: a SEQUENCE and a version, then eight INTEGERs in fixed order:
        /// modulus, public exponent, private exponent, P, Q, DP, DQ and InverseQ. A mismatch or a
        /// read past the end returns null.
        /// </summary>
        private static RSACryptoServiceProvider DecodeRSAPrivateKey(byte[] privkey)
        {
            byte[] MODULUS, E, D, P, Q, DP, DQ, IQ;
            // ---------  Set up stream to decode the asn.1 encoded RSA private key  ------
            MemoryStream mem = new MemoryStream(privkey);
            BinaryReader binr = new BinaryReader(mem);    //wrap Memory Stream with BinaryReader for easy reading
            byte bt = 0;
            ushort twobytes = 0;
            int elems = 0;
            try
            {
                twobytes = binr.ReadUInt16();
                if (twobytes == 0x8130) //data read as little endian order (actual data order for Sequence is 30 81)
                { binr.ReadByte(); }	//advance 1 byte
                else if (twobytes == 0x8230)
                { binr.ReadInt16(); }	//advance 2 bytes
                else
                { return null; }

                // This value, read little endian, plus the 0x00 byte below must be the version
                // integer 02 01 00.
                twobytes = binr.ReadUInt16();
                if (twobytes != 0x0102) //version number
                    return null;
                bt = binr.ReadByte();
                if (bt != 0x00)
                    return null;

                //------  all private key components are Integer sequences ----
                elems = GetIntegerSize(binr);
                MODULUS = binr.ReadBytes(elems);

                elems = GetIntegerSize(binr);
                E = binr.ReadBytes(elems);

                elems = GetIntegerSize(binr);
                D = binr.ReadBytes(elems);

                elems = GetIntegerSize(binr);
                P = binr.ReadBytes(elems);

                elems = GetIntegerSize(binr);
                Q = binr.ReadBytes(elems);

                elems = GetIntegerSize(binr);
                DP = binr.ReadBytes(elems);

                elems = GetIntegerSize(binr);
                DQ = binr.ReadBytes(elems);

                elems = GetIntegerSize(binr);
                IQ = binr.ReadBytes(elems);

                //--
                List<int> lista = new List<int>() { P.Length, Q.Length, DP.Length, DQ.Length, IQ.Length };
                // GetIntegerSize strips leading zero bytes, so a CRT value can come out shorter
                // than its siblings. ImportParameters wants P, Q, DP, DQ and InverseQ at one
                // length, so the shorter ones are left-padded.
                int ind = lista.Max();

                if (P.Length < ind)
                    P = GetParameterResize(ind, P);

                if (Q.Length < ind)
                    Q = GetParameterResize(ind, Q);

                if (DP.Length < ind)
                    DP = GetParameterResize(ind, DP);

                if (DQ.Length < ind)
                    DQ = GetParameterResize(ind, DQ);

                if (IQ.Length < ind)
                    IQ = GetParameterResize(ind, IQ);

                //--

                lista = new List<int>() { MODULUS.Length, E.Length };
                // Modulus and E get the same padding, which raises E to the modulus length.
                // Leading zeros leave each value unchanged.
                ind = lista.Max();

                if (MODULUS.Length < ind)
                    MODULUS = GetParameterResize(ind, MODULUS);

                if (E.Length < ind)
                    E = GetParameterResize(ind, E);

                if (D.Length < MODULUS.Length)
                    D = GetParameterResize(MODULUS.Length, D);

                //"components generados correctamente .. "
                Console.WriteLine("showing components ..");

                // ImportParameters throws on inconsistent parameters, and the catch turns that
                // into null as well.
                RSACryptoServiceProvider RSA = new RSACryptoServiceProvider();

                RSAParameters RSAparams = new RSAParameters();
                RSAparams.Modulus = MODULUS;
                RSAparams.Exponent = E;
                RSAparams.D = D;
                RSAparams.P = P;
                RSAparams.Q = Q;
                RSAparams.DP = DP;
                RSAparams.DQ = DQ;
                RSAparams.InverseQ = IQ;

                //componentes generados correctamente ..
                RSA.ImportParameters(RSAparams);

                return RSA;
            }
            catch (Exception exc)
            {	// catch any processing errors
                return null;
            }
            finally
            {
                binr.Close();
            }
        }

        /// <summary>
        /// Left-pads with zeros, keeping the big-endian value. For example, longitud 4 and {0xAB,
        /// 0xCD} give {0x00, 0x00, 0xAB, 0xCD}. parameter.Length must not exceed longitud.
        /// </summary>
        private static byte[] GetParameterResize(int longitud, byte[] parameter)
        {
            byte[] newArray = new byte[longitud];
            int index = longitud - parameter.Length;

            foreach (byte item in parameter)
            {
                newArray[index++] = item;

            }

            return newArray;
        }
        /// <summary>
        /// Reads an INTEGER header and returns its content length minus leading 0x00 bytes, leaving
        /// the stream on the first non-zero byte. A tag other than 0x02 returns 0 with no rewind.
        /// </summary>
        private static int GetIntegerSize(BinaryReader binr)
        {
            byte bt = 0;
            byte lowbyte = 0x00;
            byte highbyte = 0x00;
            int count = 0;
            bt = binr.ReadByte();
            if (bt != 0x02)		//expect integer
                return 0;
            bt = binr.ReadByte();
            // For example, 0x81 0x81 gives 129 and 0x82 0x01 0x00 gives 256. With one leading zero
            // byte these become 128 and 255.
            if (bt == 0x81)
                count = binr.ReadByte();
            else
                if (bt == 0x82)
            {
                highbyte = binr.ReadByte();
                lowbyte = binr.ReadByte();
                byte[] modint = { lowbyte, highbyte, 0x00, 0x00 };
                count = BitConverter.ToInt32(modint, 0);
            }
            else
            {
                count = bt;
            }

            // Each zero read lowers count by one. The Seek below puts back the first non-zero
            // byte.
            while (binr.ReadByte() == 0x00)
            {	//remove high order zeros in data
                count -= 1;
            }
            binr.BaseStream.Seek(-1, SeekOrigin.Current);   //last ReadByte wasn't a removed zero, so back up a byte
            return count;
        }

        #endregion
    }
}
