/*
 * Encrypts strings to Base64 and decrypts them back with AES, using a 16-byte key derived from a
 * password and UTF-8 salt through Rfc2898DeriveBytes. Decryption only succeeds with the same
 * password and salt used to encrypt. Both static methods report failure by returning an empty
 * string and storing the exception message in one static field. The instance ErrorMsg property
 * reads and writes that field, so every AES instance sees the last call's error.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace Cat.Cryptography
{
    public class AES
    {
        /// <summary>
        /// Static, so it is shared by all callers; each call clears it first, so it reflects only
        /// the most recent call.
        /// </summary>
        private static string _errmsg;
        public static string EncryptString(string Str, string Password, string Salt)
        {
            _errmsg = "";

            try
            {
                using (Aes aesAlg = new AesManaged())
                {
                    Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(Password, Encoding.UTF8.GetBytes(Salt));
                    // Taking 16 bytes from the derived bytes gives a 128-bit AES key.
                    aesAlg.Key = key.GetBytes(16);
                    // DecryptString sets its IV the same way; encryption and decryption must use
                    // matching IVs.
                    aesAlg.IV = aesAlg.Key;

                    using (MemoryStream memoryStream = new MemoryStream())
                    {
                        using (CryptoStream cryptoStream = new CryptoStream(memoryStream, aesAlg.CreateEncryptor(), CryptoStreamMode.Write))
                        {
                            byte[] textBytes = Encoding.UTF8.GetBytes(Str);
                            cryptoStream.Write(textBytes, 0, textBytes.Length);
                            // Writes the final padded block. For example, 5 input bytes become 16
                            // ciphertext bytes, which is 24 Base64 characters.
                            cryptoStream.FlushFinalBlock();
                        }

                        return Convert.ToBase64String(memoryStream.ToArray());
                    }
                }
            }
            catch (Exception E)
            {
                _errmsg = E.Message;
                return "";
            }
        }

        public static string DecryptString(string Str, string Password, string Salt)
        {
            _errmsg = "";

            try
            {
                using (Aes aesAlg = new AesManaged())
                {
                    Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(Password, Encoding.UTF8.GetBytes(Salt));
                    aesAlg.Key = key.GetBytes(16);
                    aesAlg.IV = aesAlg.Key;

                    using (MemoryStream memoryStream = new MemoryStream())
                    {
                        using (CryptoStream cryptoStream = new CryptoStream(memoryStream, aesAlg.CreateDecryptor(), CryptoStreamMode.Write))
                        {
                            // Malformed Base64 throws here and is caught below, returning "".
                            byte[] textBytes = Convert.FromBase64String(Str);
                            cryptoStream.Write(textBytes, 0, textBytes.Length);
                            // The last block is unpadded when the CryptoStream is disposed; a
                            // wrong password or salt usually throws there.
                            cryptoStream.Flush();
                        }

                        byte[] decryptBytes = memoryStream.ToArray();
                        return Encoding.UTF8.GetString(decryptBytes, 0, decryptBytes.Length);
                    }
                }
            }
            catch (Exception E)
            {
                _errmsg = E.Message;
                return "";
            }
        }

        public AES()
        {

        }

        /// <summary>
        /// Reads and writes the static error field shared by all instances.
        /// </summary>
        public string ErrorMsg
        {
            get
            {
                return _errmsg;
            }
            set
            {
                _errmsg = value;
            }
        }
    }
}
