/*
 * Encrypts strings with TripleDES in ECB mode, keyed by the MD5 hash of a passphrase, and returns
 * Base64. It also decrypts them back and produces lowercase hex MD5 digests. Encrypt and Decrypt
 * share one static cipher object and set its key and mode on every call, so a string decrypts only
 * with the same passphrase. All text passes through ASCII, so non-ASCII characters become '?'
 * before hashing or encryption.
 */
using System;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;

namespace BelbeFen
{
    public class ModCrypto
    {
        private static readonly TripleDESCryptoServiceProvider _des = new TripleDESCryptoServiceProvider();
        private static readonly MD5CryptoServiceProvider _md5 = new MD5CryptoServiceProvider();

        public static byte[] Md5Hash(string value)
        {
            return _md5.ComputeHash(Encoding.ASCII.GetBytes(value));
        }

        public static string Encrypt(string stringToEncrypt, string key)
        {
            // MD5 gives 16 bytes, which TripleDES accepts as a two-part key.
            _des.Key = Md5Hash(key);
            _des.Mode = CipherMode.ECB;
            byte[] buffer = Encoding.ASCII.GetBytes(stringToEncrypt);
            // The provider's default PKCS7 padding rounds up to 8-byte blocks. For example, a
            // 5-character input becomes one 8-byte block, which is 12 Base64 characters.
            return Convert.ToBase64String(_des.CreateEncryptor().TransformFinalBlock(buffer, 0, buffer.Length));
        }

        public static string Decrypt(string encryptedString, string key)
        {
            try
            {
                _des.Key = Md5Hash(key);
                _des.Mode = CipherMode.ECB;
                byte[] buffer = Convert.FromBase64String(encryptedString);
                return Encoding.ASCII.GetString(_des.CreateDecryptor().TransformFinalBlock(buffer, 0, buffer.Length));
            }
            catch (Exception ex)
            {
                // Bad Base64, a wrong passphrase or a padding mismatch ends up here and returns an
                // empty string, the same value an empty plaintext would give.
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                return string.Empty;
            }
        }

        /// <summary>
        /// Returns 32 lowercase hex characters, two per hash byte, so a byte of 10 becomes "0a".
        /// </summary>
        public static string ConvMD5(string chaine_a_crypter)
        {
            using (MD5 md5 = MD5.Create())
            {
                byte[] input = Encoding.ASCII.GetBytes(chaine_a_crypter);
                byte[] hash = md5.ComputeHash(input);
                StringBuilder builder = new StringBuilder();
                for (int i = 0; i < hash.Length; i++)
                {
                    builder.Append(hash[i].ToString("x2"));
                }
                return builder.ToString();
            }
        }
    }
}
