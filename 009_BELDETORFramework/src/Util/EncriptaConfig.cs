/*
 * Encrypts strings with DES into Base64 text and decrypts that text back. One key is used, and its
 * bytes also serve as the initialization vector, so text only decrypts under the same key it was
 * encrypted with.
 */
using System;
using System.Text;
using System.Security.Cryptography;

namespace BELDETOR.Framework.Util
{
    public class EncriptaConfig
    {
        private byte[] llave;
        private byte[] vector;

        public EncriptaConfig()
        {
            string sSecureKey = "CHANGEME";
            // DES takes an 8-byte key and IV, so the key string must give exactly eight ASCII
            // bytes or CreateEncryptor and CreateDecryptor throw.
            llave = Encoding.ASCII.GetBytes(sSecureKey);
            vector = llave;
        }

        public string DesEncriptar(string aDesEncriptar)
        {
            string aDesEncriptado;
            try
            {
                // Input must be Base64 produced by Encriptar; bad Base64, a wrong key or damaged
                // padding all surface as a plain Exception carrying only the original message.
                byte[] byEntrada = Convert.FromBase64String(aDesEncriptar);
                byte[] byDesencriptado = new byte[byEntrada.Length];
                DESCryptoServiceProvider cryp = new DESCryptoServiceProvider();
                ICryptoTransform ct = cryp.CreateDecryptor(llave, vector);
                byDesencriptado = ct.TransformFinalBlock(byEntrada, 0, byEntrada.Length);
                aDesEncriptado = Encoding.ASCII.GetString(byDesencriptado);
            }
            catch (Exception e)
            {
                throw new Exception(e.Message);
            }
            return aDesEncriptado;
        }

        public string Encriptar(string aEncriptar)
        {
            string aEncriptado;
            try
            {
                // ASCII encoding turns every non-ASCII character into '?', so such characters do
                // not survive a round trip.
                byte[] byEntrada = Encoding.ASCII.GetBytes(aEncriptar);
                byte[] byEncriptado = new byte[byEntrada.Length];
                DESCryptoServiceProvider cryp = new DESCryptoServiceProvider();
                ICryptoTransform ct = cryp.CreateEncryptor(llave, vector);
                byEncriptado = ct.TransformFinalBlock(byEntrada, 0, byEntrada.Length);
                aEncriptado = Convert.ToBase64String(byEncriptado, 0, byEncriptado.Length);
            }
            catch (Exception e)
            {
                throw new Exception(e.Message);
            }
            return aEncriptado;

        }
    }
}
