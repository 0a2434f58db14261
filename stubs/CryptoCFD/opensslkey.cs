// Stand-in for the outside CryptoCFD library's opensslkey class, which no package registry serves.
// Only the members the project calls are here; BouncyCastle does the decryption.
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Cryptography;
using System.Text;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Parameters;
using Org.BouncyCastle.Security;

namespace CryptoCFD {
    /// <summary>
    /// Opens the private key of a SAT .key file: a PKCS#8 EncryptedPrivateKeyInfo (DER, or PEM
    /// armoured) protected by a password. Both members return null when the password is wrong or
    /// the data is not such a key.
    /// </summary>
    public class opensslkey {
        /// <summary>
        /// Reads the file and decodes it as DecodeEncryptedPrivateKeyInfo does. A missing or
        /// unreadable file throws the usual I/O exception.
        /// </summary>
        public static RSACryptoServiceProvider GetRSAFromFile(string filename, SecureString secpswd) {
            byte[] data = File.ReadAllBytes(filename);
            return DecodeEncryptedPrivateKeyInfo(FromPem(data), secpswd);
        }

        /// <summary>
        /// Decrypts a DER PKCS#8 EncryptedPrivateKeyInfo (PBES2 with 3DES or AES, or the older
        /// PBES1 schemes) with the password and returns its RSA key.
        /// </summary>
        public static RSACryptoServiceProvider DecodeEncryptedPrivateKeyInfo(byte[] encpkcs8, SecureString secpswd) {
            if (encpkcs8 == null || secpswd == null)
                return null;
            char[] password = ToChars(secpswd);
            try {
                AsymmetricKeyParameter key = PrivateKeyFactory.DecryptKey(password, encpkcs8);
                RsaPrivateCrtKeyParameters rsaKey = key as RsaPrivateCrtKeyParameters;
                if (rsaKey == null)
                    return null;
                // Built through ImportParameters, which works both on .NET Framework and Mono.
                RSAParameters parameters = DotNetUtilities.ToRSAParameters(rsaKey);
                RSACryptoServiceProvider rsa = new RSACryptoServiceProvider();
                rsa.ImportParameters(parameters);
                return rsa;
            } catch (Exception) {
                // A wrong password shows up as bad padding or as garbage ASN.1.
                return null;
            } finally {
                Array.Clear(password, 0, password.Length);
            }
        }

        private static char[] ToChars(SecureString secure) {
            IntPtr ptr = IntPtr.Zero;
            try {
                ptr = Marshal.SecureStringToGlobalAllocUnicode(secure);
                char[] chars = new char[secure.Length];
                Marshal.Copy(ptr, chars, 0, chars.Length);
                return chars;
            } finally {
                if (ptr != IntPtr.Zero)
                    Marshal.ZeroFreeGlobalAllocUnicode(ptr);
            }
        }

        /// <summary>Returns the DER inside a "-----BEGIN ...-----" armour, or the data as it is.</summary>
        private static byte[] FromPem(byte[] data) {
            string text;
            try {
                text = Encoding.ASCII.GetString(data);
            } catch (Exception) {
                return data;
            }
            int begin = text.IndexOf("-----BEGIN", StringComparison.Ordinal);
            if (begin < 0)
                return data;
            int bodyStart = text.IndexOf('\n', begin);
            int end = text.IndexOf("-----END", StringComparison.Ordinal);
            if (bodyStart < 0 || end < bodyStart)
                return data;
            string body = text.Substring(bodyStart + 1, end - bodyStart - 1);
            StringBuilder base64 = new StringBuilder();
            foreach (string line in body.Split('\n')) {
                string trimmed = line.Trim();
                // Skips RFC 1421 header lines such as "Proc-Type: ..." if present.
                if (trimmed.Length == 0 || trimmed.IndexOf(':') >= 0)
                    continue;
                base64.Append(trimmed);
            }
            try {
                return Convert.FromBase64String(base64.ToString());
            } catch (FormatException) {
                return data;
            }
        }
    }
}
