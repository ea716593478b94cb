using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// Symmetric encryption of short texts, such as the values of conn.xml. The writer (DBConfig)
    /// and every reader (AbstractCmd.Lee) must build it with the same key and iv strings: the AES
    /// key is the SHA-256 of the key string and the IV the MD5 of the iv string. The result is
    /// Base64.
    /// </summary>
    public class Cryptography
    {
        private readonly byte[] key;
        private readonly byte[] iv;

        public Cryptography(string key, string iv)
        {
            using (SHA256 sha = SHA256.Create())
                this.key = sha.ComputeHash(Encoding.UTF8.GetBytes(key));
            using (MD5 md5 = MD5.Create())
                this.iv = md5.ComputeHash(Encoding.UTF8.GetBytes(iv));
        }

        public string Encrypt(string text)
        {
            byte[] plain = Encoding.UTF8.GetBytes(text);
            using (Aes aes = Aes.Create())
            using (ICryptoTransform encryptor = aes.CreateEncryptor(key, iv))
            {
                return Convert.ToBase64String(encryptor.TransformFinalBlock(plain, 0, plain.Length));
            }
        }

        /// <summary>
        /// Throws (FormatException or CryptographicException) when the text was not written by
        /// Encrypt with the same key and iv. An empty text (the empty conn.xml that DBConfig
        /// writes on first use) reads as empty.
        /// </summary>
        public string Decrypt(string text)
        {
            if (text == "") return "";
            byte[] cipher = Convert.FromBase64String(text);
            using (Aes aes = Aes.Create())
            using (ICryptoTransform decryptor = aes.CreateDecryptor(key, iv))
            {
                return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipher, 0, cipher.Length));
            }
        }
    }
}
