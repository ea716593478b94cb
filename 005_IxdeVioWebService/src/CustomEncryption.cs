/*
 * Turns text into Base64 TripleDES ciphertext and back. Both directions are reached only through
 * Encryption, which chooses by EncryptionType, and Encrypt and Decrypt each rebuild the same key
 * from the constant, so output from one decrypts with the other.
 */
using System;
using System.Text;
using System.Security.Cryptography;

namespace IxdeVio.Web.Service
{
    /// <summary>
    /// Encripta y desencripta texto con TripleDES en modo ECB
    /// </summary>
    internal sealed class CustomEncryption
    {
        private const string key = "KEY_PLACEHOLDER";

        private static string Encrypt(string plainText)
        {
            string textoEncriptado = null;

            byte[] datos = Encoding.ASCII.GetBytes(plainText);
            byte[] llaveHash = null;
            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
            // The MD5 of the constant gives 16 bytes, which TripleDES takes as a two-part key; the
            // ECB mode set below uses no IV.
            llaveHash = md5.ComputeHash(Encoding.ASCII.GetBytes(key));

            TripleDESCryptoServiceProvider tripleDes = new TripleDESCryptoServiceProvider();
            tripleDes.Key = llaveHash;
            tripleDes.Mode = CipherMode.ECB;
            // With the default padding, 5 ASCII characters fill one 8-byte block, which gives 12
            // Base64 characters.
            textoEncriptado = Convert.ToBase64String(tripleDes.CreateEncryptor().TransformFinalBlock(datos, 0, datos.Length));

            return textoEncriptado;
        }

        private static string Decrypt(string encryptedString)
        {
            string textoPlano = null;
            byte[] datos = null;

            datos = Convert.FromBase64String(encryptedString);
            byte[] llaveHash = null;
            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
            llaveHash = md5.ComputeHash(Encoding.ASCII.GetBytes(key));

            TripleDESCryptoServiceProvider tripleDes = new TripleDESCryptoServiceProvider();
            tripleDes.Key = llaveHash;
            tripleDes.Mode = CipherMode.ECB;
            // Bytes are read back as ASCII, so any non-ASCII character passed to Encrypt comes
            // back as a question mark.
            textoPlano = Encoding.ASCII.GetString(tripleDes.CreateDecryptor().TransformFinalBlock(datos, 0, datos.Length));

            return textoPlano;
        }

        public static string Encryption(string text, EncryptionType encryption)
        {
            // Null or empty input returns an empty string without touching the cipher.
            if (string.IsNullOrEmpty(text))
                return string.Empty;

            string resultado = null;

            switch (encryption)
            {
                case EncryptionType.Encrypt:
                    resultado = Encrypt(text);
                    break;
                case EncryptionType.Decrypt:
                    resultado = Decrypt(text);
                    break;
            }

            // An EncryptionType value other than the two handled leaves this null.
            return resultado;
        }
    }
}
