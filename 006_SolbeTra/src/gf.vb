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
        ' An empty string comes back for a wrong passcode or an unknown storage name, and
        ' CloudStorageAccount.Parse in callers then throws.
        Dim retValue As String = ""
        If secretCode <> "3284388892433223434" Then
            Return retValue
        End If
        ' Matching trims and lower-cases the name, so " VENTAS3 " selects ventas3. The account
        ' argument never affects the result.
        Select Case storageName.Trim.ToLower
            Case "ventas0"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas0;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_0"

            Case "ventas1"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas1;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_1"

            Case "ventas2"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas2;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_2"

            Case "ventas3"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas3;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_3"

            Case "ventas4"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas4;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_4"

            Case "ventas5"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas5;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_5"

            Case "ventas6"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas6;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_6"

            Case "ventas7"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas7;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_7"

            Case "ventas8"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas8;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_8"

            Case "ventas9"
                retValue = "DefaultEndpointsProtocol=https;AccountName=ventas9;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_9"

            ' Here the account name differs from the lookup key.
            Case "zaldatra"
                retValue = "DefaultEndpointsProtocol=https;AccountName=invoicestore;AccountKey=YOUR_STORAGE_ACCOUNT_KEY_INVOICES"

        End Select
        Return retValue
    End Function

End Class
