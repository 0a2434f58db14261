Imports System.IO
Imports System.Text
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.OpenSsl
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

''' <summary>
''' Makes a CSD pair of the tests' own: a self-signed .cer (DER) whose serial is the ASCII of a
''' 20-digit SAT certificate number, and an encrypted PKCS#8 .key (DER) under a password.
''' </summary>
Public Module Llaves

    ''' <summary>
    ''' Twenty characters, so the serial becomes a 20-byte integer whose bytes read back as these
    ''' ASCII digits.
    ''' </summary>
    Public Const NoCertificado As String = "30001000000300023708"

    ''' <summary>
    ''' Writes the .cer only when cerPath is not Nothing and always writes the .key. It returns the
    ''' key pair so a test can check seals with Verifica.
    ''' </summary>
    Public Function CreaCsd(cerPath As String, keyPath As String, password As String) As AsymmetricCipherKeyPair
        Dim gen As New RsaKeyPairGenerator()
        gen.Init(New KeyGenerationParameters(New SecureRandom(), 2048))
        Dim par As AsymmetricCipherKeyPair = gen.GenerateKeyPair()
        Dim cg As New X509V3CertificateGenerator()
        ' The sign argument 1 reads the ASCII bytes as a positive big-endian magnitude.
        cg.SetSerialNumber(New BigInteger(1, Encoding.ASCII.GetBytes(NoCertificado)))
        cg.SetIssuerDN(New X509Name("CN=Pruebas"))
        ' Issuer and subject are the same and the certificate is signed with its own private key,
        ' so it is self-signed.
        cg.SetSubjectDN(New X509Name("CN=Pruebas"))
        ' Valid from one day ago, so a slightly different clock still treats it as current, and
        ' for one year ahead.
        cg.SetNotBefore(Date.UtcNow.AddDays(-1))
        cg.SetNotAfter(Date.UtcNow.AddYears(1))
        cg.SetPublicKey(par.Public)
        If cerPath IsNot Nothing Then
            File.WriteAllBytes(cerPath, cg.Generate(New Asn1SignatureFactory("SHA256WithRSA", par.Private)).GetEncoded())
        End If
        ' Encrypted with SHA-1 and 3DES under the password, with 2048 iterations. Content is the
        ' raw DER bytes with no PEM armour.
        Dim p8 As New Pkcs8Generator(par.Private, Pkcs8Generator.PbeSha1_3DES)
        p8.Password = password.ToCharArray()
        p8.IterationCount = 2048
        File.WriteAllBytes(keyPath, p8.Generate().Content)
        Return par
    End Function

    ''' <summary>
    ''' algoritmo is a BouncyCastle signer name such as "SHA256WithRSA". The text is signed as UTF-8
    ''' and the seal is read from base64, so malformed base64 throws instead of returning False.
    ''' </summary>
    Public Function Verifica(par As AsymmetricCipherKeyPair, algoritmo As String, texto As String, selloBase64 As String) As Boolean
        Dim firma As ISigner = SignerUtilities.GetSigner(algoritmo)
        firma.Init(False, par.Public)
        Dim datos As Byte() = Encoding.UTF8.GetBytes(texto)
        firma.BlockUpdate(datos, 0, datos.Length)
        Return firma.VerifySignature(Convert.FromBase64String(selloBase64))
    End Function

    Public Function Carpeta() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "cfdi-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' The trailing separator lets callers add a file name by concatenation, as with Carpeta()
        ' & "cobro.jpg".
        Return dir & Path.DirectorySeparatorChar
    End Function

End Module
