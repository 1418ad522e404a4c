/*
 * Encrypts and decrypts strings with AES, both directions building the same key and IV through
 * CreateAes, so a value Encrypt writes can be read back by Decrypt in any process; null passes
 * through both unchanged.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Foundation.Core.Security
{
    /// <summary>
    /// Reversible encryption of small framework values (the database version): AES with a key derived
    /// from the framework's name, written as Base64.
    /// </summary>
    public static class CryptographyHelper
    {
        private static readonly byte[] Salt = Encoding.UTF8.GetBytes("Foundation.Core.Security");

        public static string Encrypt(string plainText)
        {
            if (plainText == null)
                return null;

            using (Aes aes = CreateAes())
            using (var output = new MemoryStream())
            {
                // The CryptoStream must be disposed before ToArray so the final padded block is
                // written; reading the output inside this block would leave that block out.
                using (var stream = new CryptoStream(output, aes.CreateEncryptor(), CryptoStreamMode.Write))
                {
                    byte[] bytes = Encoding.UTF8.GetBytes(plainText);
                    stream.Write(bytes, 0, bytes.Length);
                }
                return Convert.ToBase64String(output.ToArray());
            }
        }

        public static string Decrypt(string cipherText)
        {
            if (cipherText == null)
                return null;

            using (Aes aes = CreateAes())
            using (var input = new MemoryStream(Convert.FromBase64String(cipherText)))
            using (var stream = new CryptoStream(input, aes.CreateDecryptor(), CryptoStreamMode.Read))
            using (var reader = new StreamReader(stream, Encoding.UTF8))
            {
                return reader.ReadToEnd();
            }
        }

        private static Aes CreateAes()
        {
            // A fixed password, salt and iteration count make the derivation give the same bytes
            // every time; the IV is the 16 bytes that follow the 32-byte key in the same derived
            // stream.
            using (var derive = new Rfc2898DeriveBytes("Foundation.Core.Security.CryptographyHelper", Salt, 1000))
            {
                Aes aes = Aes.Create();
                aes.Key = derive.GetBytes(32);
                aes.IV = derive.GetBytes(16);
                return aes;
            }
        }
    }
}
