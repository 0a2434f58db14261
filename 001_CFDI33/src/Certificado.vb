' Loads an X.509 certificate from Base64 text or from a file and keeps it in x509 for the other
' members to use. Only leerCertificado also fills CertificadoBase64, from the certificate's raw
' bytes. serialNumberAsAscii works on whichever certificate was loaded last.
Imports System.IO
Public Class Certificado
    Public x509 As New System.Security.Cryptography.X509Certificates.X509Certificate2
    Public CertificadoBase64 As String

    ''' <summary>
    ''' Returns "Ok." or "Error: " plus the exception message. If decoding or parsing throws, x509
    ''' keeps the certificate it held before.
    ''' </summary>
    Public Function leerDeBase64(sBase64 As String)
        Try
            x509 = New System.Security.Cryptography.X509Certificates.X509Certificate2(Convert.FromBase64String(sBase64))
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.Message
        End Try
    End Function
    Public Function leerCertificado(ByVal fileName As String) As String
        ' The file is opened outside the Try, so a missing or unreadable file raises an exception
        ' instead of returning an error string.
        Dim fs As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim sBytes As [Byte]() = Nothing
        Dim t As Integer = Fix(fs.Length)
        ReDim sBytes(t - 1)

        t = fs.Read(sBytes, 0, t)
        fs.Close()

        Try
            x509 = New System.Security.Cryptography.X509Certificates.X509Certificate2(sBytes)
            Dim rawCertData() As Byte = x509.GetRawCertData
            ' Convert the raw certificate data to a Base64-encoded string:
            CertificadoBase64 = System.Convert.ToBase64String(x509.GetRawCertData)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.Message
        End Try
    End Function

    Public Function serialNumberAsAscii()
        Dim serial As String = x509.SerialNumber
        Dim serialAscii As String = ""
        Dim i As Integer
        Dim s As String = ""
        i = 0

        ' Reads the hex serial two digits at a time and turns each pair into one character, e.g.
        ' "4142" becomes "AB". A trailing unpaired digit is dropped.
        For Each c As Char In serial
            i = i + 1
            s = s & c.ToString
            If i = 2 Then
                serialAscii = serialAscii & Chr(Convert.ToInt32(s, 16))
                i = 0
                s = ""
            End If
        Next
        Return serialAscii
    End Function
End Class
