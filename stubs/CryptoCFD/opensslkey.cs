// Stand-in for the outside CryptoCFD library's opensslkey class, which no package registry serves.
// Only the members the project calls are here; BouncyCastle does the decryption.
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Cryptography;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Parameters;
using Org.BouncyCastle.Security;

namespace CryptoCFD {
    /// <summary>
    /// Opens the private key of a SAT .key file: a DER PKCS#8 EncryptedPrivateKeyInfo protected
    /// by a password. Both members return null when the password is wrong or
    /// the data is not such a key.
    /// </summary>
    public class opensslkey {
        /// <summary>
        /// Reads the file and decodes it as DecodeEncryptedPrivateKeyInfo does. A missing or
        /// unreadable file throws the usual I/O exception.
        /// </summary>
        public static RSACryptoServiceProvider GetRSAFromFile(string filename, SecureString secpswd) {
            byte[] data = File.ReadAllBytes(filename);
            return DecodeEncryptedPrivateKeyInfo(data, secpswd);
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
    }
}
