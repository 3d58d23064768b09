using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace LibLorbeto
{
    /// <summary>
    /// Encrypts stored secrets (FTP and proxy passwords, mail passwords) so they are not kept as
    /// plain text in settings and XML files. clsDecrypt reverses it.
    /// </summary>
    public class clsEncrypt
    {
        /// <summary>
        /// AES-256 with a random IV; the IV goes in front of the cipher text and the whole is
        /// wrapped in Base64. An empty string stays empty, so an unset secret reads back as "".
        /// </summary>
        public string EncryptThenWrap(string Data)
        {
            if (string.IsNullOrEmpty(Data)) return "";
            using (Aes aes = Aes.Create())
            {
                aes.Key = SecretKey();
                aes.GenerateIV();
                using (var ms = new MemoryStream())
                {
                    ms.Write(aes.IV, 0, aes.IV.Length);
                    using (var cs = new CryptoStream(ms, aes.CreateEncryptor(), CryptoStreamMode.Write))
                    {
                        byte[] plain = Encoding.UTF8.GetBytes(Data);
                        cs.Write(plain, 0, plain.Length);
                    }
                    return Convert.ToBase64String(ms.ToArray());
                }
            }
        }

        /// <summary>
        /// The one key both classes use.
        /// </summary>
        internal static byte[] SecretKey()
        {
            using (SHA256 sha = SHA256.Create())
            {
                return sha.ComputeHash(Encoding.UTF8.GetBytes("LibLorbeto stored secrets"));
            }
        }
    }
}
