''' <summary>
''' Tabla de Account StoreName
''' </summary>
''' <remarks></remarks>
Public Class gf
    ''' <summary>
    ''' Tabla de API Keys
    ''' </summary>
    ''' <param name="account">Cuenta del storage</param>
    ''' <param name="secretCode">Codigo de acceso</param>
    ''' <param name="storageName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function keyString(account As String, secretCode As String, storageName As String) As String
        ' Empty is returned for a wrong code or an unknown storage name, and
        ' CloudStorageAccount.Parse then throws on that empty string.
        Dim retValue As String = ""
        ' Only an exact match of this literal unlocks the lookup.
        If secretCode <> "3284388892433223434" Then
            Return retValue
        End If
        ' The name is trimmed and lower-cased first, so " Ventas3 " selects ventas3, and names
        ' outside these eleven cases fall through.
        Select Case storageName.Trim.ToLower
            Case "ventas0"
                ' Each case returns a connection string from application settings, and the account
                ' argument plays no part in the choice.
                retValue = My.MySettings.Default.ventas0

            Case "ventas1"
                retValue = My.MySettings.Default.ventas1

            Case "ventas2"
                retValue = My.MySettings.Default.ventas2

            Case "ventas3"
                retValue = My.MySettings.Default.ventas3

            Case "ventas4"
                retValue = My.MySettings.Default.ventas4

            Case "ventas5"
                retValue = My.MySettings.Default.ventas5

            Case "ventas6"
                retValue = My.MySettings.Default.ventas6

            Case "ventas7"
                retValue = My.MySettings.Default.ventas7

            Case "ventas8"
                retValue = My.MySettings.Default.ventas8

            Case "ventas9"
                retValue = My.MySettings.Default.ventas9

            Case "zaldatra"
                retValue = My.MySettings.Default.zaldatra

        End Select
        Return retValue
    End Function

End Class
