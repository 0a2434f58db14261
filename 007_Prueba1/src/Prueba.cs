/*
 * Produces a digital seal: it reads an encrypted private key file, unlocks it with a password
 * copied into a SecureString, signs a fixed pipe-delimited string with RSA over a SHA-256 hash,
 * and returns the signature as Base64 text.
 */
using System;
using System.Text;
using System.Security;
using System.Security.Cryptography;
using System.IO.IsolatedStorage;
using System.IO;
using System.Xml.Serialization;
using CryptoCFD;


namespace Prueba1 {
    public class Prueba {
        public string CrearSelloDigitalEmisor(ref string noCertificado, ref string certificado) {
            try {

                string rutaCertificado = "c:\\xexx010101abc_0000000000s.cer";
                string rutaKey = "C:\\Users\\usuario\\Downloads\\CSD\\CSD_XAXX010101ABC_20200208100010\\CSD_Matriz_XAXX010101ABC_20200208_095928.key";
                string contrasena = "CONTRASENA_AQUI";

                //============================ CFDi33 ===================================//
                SecureString keyPass = new SecureString();

                keyPass.Clear();
                // The password is copied one character at a time, because SecureString only
                // accepts appended characters.
                foreach (char passwordChar in contrasena.ToCharArray())
                    keyPass.AppendChar(passwordChar);
                byte[] pvtkey = File.ReadAllBytes(rutaKey);
                // The encrypted key bytes and the password go together to opensslkey, which
                // returns the RSA key used for signing.
                RSACryptoServiceProvider rsaLlave = opensslkey.DecodeEncryptedPrivateKeyInfo(pvtkey, keyPass);

                SHA256 sha = new SHA256CryptoServiceProvider();
                // SignData hashes the UTF-8 bytes with SHA-256 before signing, so changing any
                // character or field order gives a different seal.
                byte[] selloBytesCFDi33 = rsaLlave.SignData(Encoding.UTF8.GetBytes("||3.3|CSD|1|2020-06-08T14:25:15|01|00001000000503079119|Contado|172.5|MXN|172.50|I|PUE|55247|AAA010101AAA|JUAN PEREZ LOPEZ|601|PELJ800101AB1|JUAN PEREZ LOPEZ|D10|51142002|7501318673205|1|H87|CAJA|ASPIRINA PROTECT 100MG 84 TABLETAS|172.5|172.500000|172.500000|002|Tasa|0.000000|0.000000|1.0|MARIA|PELJ800101HDFRPN01|Secundaria|123456789|PELJ800101AB1|002|Tasa|0.000000|0|0.00||"), sha);
                // For a 2048-bit key, the 256 signature bytes become 344 Base64 characters.
                return Convert.ToBase64String(selloBytesCFDi33);
            } catch (Exception ex) {
                throw ex;
            }
        }
    }
}
