Imports System.Text.RegularExpressions

''' <summary>
''' Checks the form of a Mexican RFC: 3 letters (legal person) or 4 (natural person), the date
''' yyMMdd, and a 3-character homoclave, as the SAT's t_RFC pattern gives it.
''' </summary>
Public Class RFC

    Private Shared ReadOnly patron As New Regex("^[A-ZÑ&]{3,4}([0-9]{6})[A-Z0-9]{2}[0-9A]$")

    Public Shared Function EsRFCValido(ByVal sRFC As String) As Boolean
        If sRFC Is Nothing Then Return False
        Dim m As Match = patron.Match(sRFC.Trim.ToUpper)
        If Not m.Success Then Return False
        Dim fecha As Date
        Return Date.TryParseExact(m.Groups(1).Value, "yyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, fecha)
    End Function

End Class
