/*
 * Decodes a Base64 value, takes its leading AES block as the IV, and decrypts the rest with the
 * key from clsEncrypt.SecretKey. Both public methods share Unwrap and differ only in how they turn
 * the bytes into text: UTF-8 or UTF-16. A failure is logged and gives no bytes, so the result is
 * then "".
 */
using System;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;

namespace LibLorbeto
{
    /// <summary>
    /// Reverses clsEncrypt.EncryptThenWrap.
    /// </summary>
    public class clsDecrypt
    {
        /// <summary>
        /// Gives back the text EncryptThenWrap was given. An empty or unreadable value gives "".
        /// </summary>
        public string DecryptWithUnwrap(string Data)
        {
            return Encoding.UTF8.GetString(Unwrap(Data));
        }

        /// <summary>
        /// As DecryptWithUnwrap, for values whose text was stored as wide (UTF-16) characters.
        /// </summary>
        public string DecryptWithUnwrapW(string Data)
        {
            return Encoding.Unicode.GetString(Unwrap(Data));
        }

        private byte[] Unwrap(string Data)
        {
            if (string.IsNullOrEmpty(Data)) return new byte[0];
            try
            {
                byte[] all = Convert.FromBase64String(Data);
                using (Aes aes = Aes.Create())
                {
                    // BlockSize is in bits, so 128 gives a 16-byte IV, the same length
                    // EncryptThenWrap writes in front of the cipher text.
                    byte[] iv = new byte[aes.BlockSize / 8];
                    Array.Copy(all, iv, iv.Length);
                    aes.Key = clsEncrypt.SecretKey();
                    aes.IV = iv;
                    using (var ms = new MemoryStream())
                    {
                        // Closing the CryptoStream at the end of this block writes the final block
                        // and strips the padding, so ms.ToArray must come after it.
                        using (var cs = new CryptoStream(ms, aes.CreateDecryptor(), CryptoStreamMode.Write))
                        {
                            cs.Write(all, iv.Length, all.Length - iv.Length);
                        }
                        return ms.ToArray();
                    }
                }
            }
            catch (Exception ex)
            {
                // This is reached for text that is not Base64, a value shorter than the IV, or
                // cipher text that does not decrypt with this key.
                Globals.modGlobals.cLog.AddAction(ex, MethodBase.GetCurrentMethod());
                return new byte[0];
            }
        }
    }
}
