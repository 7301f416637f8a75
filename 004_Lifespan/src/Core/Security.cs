/*
 * Converts strings to uppercase hex ciphertext and back using RC2, with the key and IV taken as
 * the UTF-8 bytes of two constants. Encrypt writes the text as UTF-8 through an encrypting
 * CryptoStream into memory and hex-encodes the result. Decrypt parses the hex with
 * StringToByteArray and reads the text back through a decrypting CryptoStream. Only strings
 * produced by Encrypt are meant to go into Decrypt.
 */
#region csc
using System;
using System.IO;
using System.Text;
using System.Security.Cryptography;
using System.DirectoryServices;
#endregion

namespace Lifespan.Core
{
    public static class Security
    {
        private const string EncryptionKey = "KEY_PLACEHOLDER1";
        private const string EncryptionIV = "IV_PLACEHOLDER_01";

        public static string Encrypt(string plaintext)
        {
            byte[] encryptedBytes = null;
            RC2CryptoServiceProvider rc2 = new RC2CryptoServiceProvider();
            ICryptoTransform encryptor = rc2.CreateEncryptor(Encoding.UTF8.GetBytes(EncryptionKey), Encoding.UTF8.GetBytes(EncryptionIV));

            using (MemoryStream mstream = new MemoryStream())
            {
                using (CryptoStream cstream = new CryptoStream(mstream, encryptor, CryptoStreamMode.Write))
                {
                    // Disposing the writer flushes it and closes the CryptoStream, which writes
                    // the final padded block, so ToArray must come after these using blocks.
                    // ToArray still works on the closed MemoryStream.
                    using (StreamWriter sw = new StreamWriter(cstream))
                        sw.Write(plaintext);
                }
                encryptedBytes = mstream.ToArray();
            }

            if (encryptedBytes == null)
                encryptedBytes = new byte[0];

            // BitConverter writes dash-separated pairs, so removing the dashes leaves two hex
            // digits per byte. For example, bytes 0x0A and 0xFF become "0AFF".
            return BitConverter.ToString(encryptedBytes).Replace("-", "");
        }

        public static string Decrypt(string encryptedtext)
        {
            string plaintext = null;
            byte[] bytes = StringToByteArray(encryptedtext);
            RC2CryptoServiceProvider rc2 = new RC2CryptoServiceProvider();
            rc2.Key = Encoding.UTF8.GetBytes(EncryptionKey);
            ICryptoTransform decryptor = rc2.CreateDecryptor(Encoding.UTF8.GetBytes(EncryptionKey), Encoding.UTF8.GetBytes(EncryptionIV));

            using (MemoryStream mstream = new MemoryStream(bytes))
            {
                mstream.Seek(0, SeekOrigin.Begin);
                using (CryptoStream cstream = new CryptoStream(mstream, decryptor, CryptoStreamMode.Read))
                {
                    using (StreamReader reader = new StreamReader(cstream))
                        plaintext = reader.ReadToEnd();
                }
            }

            return plaintext;
        }

        private static byte[] StringToByteArray(string hex)
        {
            // Each byte takes two characters, so a trailing odd character is ignored: "0AF" gives
            // one byte, 0x0A. A pair that is not hex makes Convert.ToByte throw FormatException.
            int count = hex.Length / 2;
            byte[] bytes = new byte[count];
            using (StringReader sr = new StringReader(hex))
            {
                for (int i = 0; i < count; i++)
                    bytes[i] = Convert.ToByte(new string(new char[2] { (char)sr.Read(), (char)sr.Read() }), 16);
            }
            return bytes;
        }
    }
}
