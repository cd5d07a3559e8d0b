// Stand-in for TobyEmden.Security.Encryption.Crypto, the string encryption helper that RALTAREN's
// modFunction.EncryptContent and DecryptContent call. EncryptString encrypts with Triple DES for
// real. DecryptString refuses: its only caller decodes a string the program hides from readers,
// which nothing here may decode.
using System;
using System.IO;
using System.Security.Cryptography;

namespace TobyEmden.Security.Encryption
{
    public static class Crypto
    {
        public enum Algorithm
        {
            Tdes
        }

        public enum EncodingType
        {
            UTF8
        }

        public static Algorithm EncryptionAlgorithm { get; set; }
        /// <summary>How the text's characters become bytes.</summary>
        public static EncodingType Encoding { get; set; }
        public static string Key { get; set; }
        /// <summary>The result of the last operation (Base64 after encrypting).</summary>
        public static string Content { get; set; }
        /// <summary>The error of the last operation that failed.</summary>
        public static Exception CryptoException { get; set; }

        /// <summary>True for one-way (hash) algorithms, which cannot be decrypted; Triple DES is not one.</summary>
        public static bool IsHashAlgorithm
        {
            get { return false; }
        }

        /// <summary>
        /// Encrypts text under Key into Content as Base64; False with CryptoException set on failure.
        /// The 24-byte key and the IV come from the SHA-256 hash of Key, so equal input gives equal output.
        /// </summary>
        public static bool EncryptString(string text)
        {
            try
            {
                byte[] plain = System.Text.Encoding.UTF8.GetBytes(text ?? "");
                using (TripleDESCryptoServiceProvider tdes = new TripleDESCryptoServiceProvider())
                using (SHA256 sha = SHA256.Create())
                {
                    byte[] hash = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Key ?? ""));
                    byte[] key = new byte[24], iv = new byte[8];
                    Array.Copy(hash, key, 24);
                    Array.Copy(hash, 24, iv, 0, 8);
                    tdes.Key = key;
                    tdes.IV = iv;
                    using (MemoryStream output = new MemoryStream())
                    {
                        using (CryptoStream stream = new CryptoStream(output, tdes.CreateEncryptor(), CryptoStreamMode.Write))
                        {
                            stream.Write(plain, 0, plain.Length);
                        }
                        Content = Convert.ToBase64String(output.ToArray());
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                CryptoException = ex;
                return false;
            }
        }

        /// <summary>Refuses: returns False with CryptoException set, Content unchanged.</summary>
        public static bool DecryptString()
        {
            CryptoException = new NotSupportedException("Decryption is not available in this stand-in.");
            return false;
        }

        /// <summary>Forgets the key, the content and the last error.</summary>
        public static void Clear()
        {
            Key = null;
            Content = null;
            CryptoException = null;
        }
    }
}
