Imports System.Management
Imports Microsoft.WindowsAzure.Storage
Imports System.DirectoryServices.AccountManagement
Imports System.IO

Imports Microsoft.Win32
Imports Microsoft.WindowsAzure.Storage.Blob

Imports Microsoft.WindowsAzure.Storage.File

Imports Microsoft.WindowsAzure.Storage.Table


Imports System.Security.Cryptography.X509Certificates

Imports System.Security.Cryptography
Imports System
Imports System.Net.Http
Imports System.Drawing.Imaging
Imports System.Web.Services
Imports System.Web.Services.Protocols


''' <summary>
''' Stateless helpers for SQL Server access, text decoding, parsing, logging and WebBrowser
''' emulation settings.
''' </summary>
Public Class GlobalFunctions
    Public Function ReportCloud() As CFDI33.ReportesCLOUDV20
        Return New CFDI33.ReportesCLOUDV20
    End Function


    ''' <summary>
    ''' Returns "Ok." on success or the exception message on any failure, so callers compare the
    ''' text instead of catching.
    ''' </summary>
    Public Function ExecSQL(SQL As String, ConnectionString As String) As String
        Try
            Using sqlConnection = New SqlClient.SqlConnection
                sqlConnection.ConnectionString = ConnectionString
                sqlConnection.Open()
                Using sqlCommand As SqlClient.SqlCommand = sqlConnection.CreateCommand()
                    sqlCommand.CommandText = SQL
                    sqlCommand.ExecuteNonQuery()
                    Return "Ok."
                End Using
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Exceptions propagate. Only the first result set is returned, and a statement that yields
    ''' none makes Tables(0) throw.
    ''' </summary>
    Public Function SQLTable(sSQL As String, strConn As String) As DataTable

        Dim da = New SqlClient.SqlDataAdapter(sSQL, strConn)
        Dim ds As DataSet = New DataSet
        da.SelectCommand.CommandTimeout = 120000
        da.Fill(ds)
        Return ds.Tables(0)
    End Function
    ''' <summary>
    ''' Shifts every character code down by one fixed offset.
    ''' </summary>
    Public Function Decrypta(ByVal cTexto As String, ByVal nLlave As Integer) As String
        Dim nLen As Long
        Dim nPos As Long
        Dim Cad As String
        Dim cPasswrd As String = ""
        Dim nPosiciones As Long

        nLen = Len(Trim(cTexto))
        ' Offset is (nLlave / 256) * 4 in floating point, rounded into a Long: 512 gives 8, and
        ' 100 gives 1.5625, which rounds to 2.
        nPosiciones = (nLlave / 256) * 4
        For nPos = 1 To nLen
            ' With offset 8, "I" (73) becomes "A" (65). A code below the offset passes a negative
            ' value to Chr, which throws.
            Cad = Chr(Asc(Mid(cTexto, nPos, 1)) - nPosiciones)
            cPasswrd = cPasswrd & Cad
        Next
        Decrypta = cPasswrd
    End Function
    Private Const InternetExplorerRootKey As String = "Software\Microsoft\Internet Explorer"
	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Gets the major rendering version of the Internet Explorer.
	''' </summary>
	''' 
	''' <returns>
	'''   <para><c>0</c> if the Internet Explorer is not installed or some error occurs; otherwise,</para>
	'''   <para>the major rendering version of the Internet Explorer.</para>
	''' </returns>
	''' ----------------------------------------------------------------------------------------------------

	Public Function GetInternetExplorerMajorVersion() As Integer
        ' Reads HKLM. A missing key, a missing value or denied access all give 0.
        Dim result As Integer

        result = 0

        Try
            Dim ieKey As RegistryKey

            ieKey = Registry.LocalMachine.OpenSubKey(InternetExplorerRootKey)
            Using ieKey

                If ieKey IsNot Nothing Then
                    Dim version As Object

                    ' svcVersion is read first because for IE 10 and later the Version value holds a
                    ' 9.x string.
                    version = If(ieKey.GetValue("svcVersion", Nothing), ieKey.GetValue("Version", Nothing))

                    If version IsNot Nothing Then
                        Dim versionString As String
                        Dim separatorIndex As Integer

                        versionString = version.ToString()
                        separatorIndex = versionString.IndexOf("."c)

                        If separatorIndex <> -1 Then
                            ' Only the text before the first dot counts: "11.0.9600" gives 11. With no
                            ' dot, 0 is returned.
                            Integer.TryParse(versionString.Substring(0, separatorIndex), result)
                        End If
                    End If
                End If
            End Using
        Catch ex As System.Security.SecurityException
            'The user lacks appropriate permissions to read from the registry key.
        Catch ex As UnauthorizedAccessException
            'The user lacks appropriate permissions to read from the registry key.
        End Try

        Return result
    End Function

    Private Const BrowserEmulationKey As String = InternetExplorerRootKey & "\Main" & "\FeatureControl\FEATURE_BROWSER_EMULATION"

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Gets the Browser Emulation Version used for the Web Browser control and the entire current 
	''' application domain.
	''' </summary>
	''' 
	''' <returns>
	'''   The Browser Emulation Version used for the Web Browser control and the entire current 
	'''   application domain.
	''' </returns>
	''' ----------------------------------------------------------------------------------------------------

	Public Function GetBrowserEmulationVersion() As BrowserEmulationVersion
        Dim result As BrowserEmulationVersion

        result = BrowserEmulationVersion.[Default]

        Try
            Dim key As RegistryKey

            ' If the key does not exist this returns Nothing and the result stays Default.
            key = Registry.CurrentUser.OpenSubKey(BrowserEmulationKey, True)
            Using key

                If key IsNot Nothing Then
                    Dim programName As String
                    Dim value As Object

                    ' The value name is the executable's file name, so the setting follows the exe
                    ' name, not its path.
                    programName = IO.Path.GetFileName(Environment.GetCommandLineArgs()(0))
                    value = key.GetValue(programName, Nothing)

                    If value IsNot Nothing Then
                        ' Any stored number converts, even one not in the enum.
                        result = CType(Convert.ToInt32(value), BrowserEmulationVersion)
                    End If
                End If
            End Using
        Catch ex As System.Security.SecurityException
            'The user lacks appropriate permissions to read from or write to the registry key.
        Catch ex As UnauthorizedAccessException
            'The user lacks appropriate permissions to read from or write to the registry key.
        End Try

        Return result
    End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Determines whether Browser Emulation is set for the Web Browser control or the entire current 
	''' application domain.
	''' </summary>
	''' 
	''' <returns>
	'''   <c>True</c> if Browser Emulation is set for the Web Browser control or the entire current 
	'''   application domain; otherwise, <c>False</c>.
	''' </returns>
	''' ----------------------------------------------------------------------------------------------------

	Public Function IsBrowserEmulationSet() As Boolean
        Return GetBrowserEmulationVersion() <> BrowserEmulationVersion.[Default]
    End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Sets the Browser Emulation Version for the Web Browser control and the entire current 
	''' application domain.
	''' </summary>
	''' 
	''' <param name="emulationVersion">The Browser Emulation Version to set.</param>
	''' 
	''' <returns>
	'''   <c>True</c> if setting Browser Emulation Version was successful; otherwise, <c>False</c>.
	''' </returns>
	''' ----------------------------------------------------------------------------------------------------

	Public Function SetBrowserEmulationVersion(emulationVersion As BrowserEmulationVersion) As Boolean
        Dim result As Boolean

        result = False

        Try
            Dim key As RegistryKey

            ' CreateSubKey creates the key when it is absent and opens it for writing.
            key = Registry.CurrentUser.CreateSubKey(BrowserEmulationKey)
            Using key

                If key IsNot Nothing Then
                    Dim programName As String

                    programName = IO.Path.GetFileName(Environment.GetCommandLineArgs()(0))

                    ' Default is stored as no value at all. DeleteValue with False does not throw when
                    ' the value is already gone.
                    If emulationVersion <> BrowserEmulationVersion.[Default] Then
                        'If it"s a valid value, update or create the value
                        key.SetValue(programName, CInt(emulationVersion), RegistryValueKind.DWord)
                    Else
                        'Otherwise, delete the value
                        key.DeleteValue(programName, False)
                    End If

                    result = True
                End If
            End Using
        Catch ex As System.Security.SecurityException
            'The user lacks appropriate permissions to read from or write to the registry key.
        Catch ex As UnauthorizedAccessException
            'The user lacks appropriate permissions to read from or write to the registry key.
        End Try

        Return result
    End Function

	''' ----------------------------------------------------------------------------------------------------
	''' <summary>
	''' Sets the Browser Emulation Version to the highest possible value based on installed version of 
	''' Internet Explorer for the Web Browser control and the entire current application domain.
	''' </summary>
	''' 
	''' <returns>
	'''   <c>True</c> if setting Browser Emulation Version was successful; otherwise, <c>False</c>.
	''' </returns>
	''' ----------------------------------------------------------------------------------------------------

	Public Function SetBrowserEmulationVersion() As Boolean
        Dim result As Boolean

        Dim ieVersion As Integer = GetInternetExplorerMajorVersion()

        Dim emulationVersion As BrowserEmulationVersion

        ' IE 11 or newer maps to 11000, and 10, 9 and 8 map directly.
        If ieVersion >= 11 Then
            emulationVersion = BrowserEmulationVersion.Version11
        Else
            Select Case ieVersion
                Case 10

                    emulationVersion = BrowserEmulationVersion.Version10
                    Exit Select

                Case 9

                    emulationVersion = BrowserEmulationVersion.Version9
                    Exit Select

                Case 8

                    emulationVersion = BrowserEmulationVersion.Version8
                    Exit Select

                ' This covers 0 (version not found) and anything below 8.
                Case Else

                    emulationVersion = BrowserEmulationVersion.Version7
                    Exit Select
            End Select
        End If

        result = SetBrowserEmulationVersion(emulationVersion)

        Return result
    End Function

    ''' <summary>
    ''' Values are written as a DWORD under the executable name. Default 0 means no value is stored.
    ''' </summary>
    Public Enum BrowserEmulationVersion
		Version11 = 11000
		Version11Edge = 11001
		Version10 = 10000
		Version10Standards = 10001
		Version9 = 9000
		''' <summary>
		''' Internet Explorer 9. Webpages are displayed in IE9 Standards mode, regardless of the !DOCTYPE directive.
		''' </summary>
		Version9Standards = 9999
		Version8 = 8000
		''' <summary>
		''' Windows Internet Explorer 8. Webpages are displayed in IE8 Standards mode, regardless of the !DOCTYPE directive.
		''' </summary>
		Version8Standards = 8888
		''' <summary>
		''' Windows Internet Explorer 7, Standards mode. Webpages are displayed in IE7 Standards mode, regardless of the !DOCTYPE directive.
		''' </summary>
		Version7 = 7000
		''' <summary>
		''' The default value, these settings are the same as applying no value.
		''' </summary>
		[Default] = 0
	End Enum
    ''' <summary>
    ''' Any failure, including Nothing or non-numeric text, gives 0, so zero and invalid input look
    ''' the same.
    ''' </summary>
    Public Function Val2(s As Object) As Decimal
        Try
            ' Uses the current culture, so whether "1,5" or "1.5" parses depends on machine
            ' settings.
            Return Decimal.Parse(s)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' en-US always uses "." as the decimal separator, with no grouping; 1234.50D gives "1234.50"
    ''' because Decimal keeps its scale.
    ''' </summary>
    Public Function FormatoDecimal(ByVal s As Decimal) As String
        Dim cultureInfo = New System.Globalization.CultureInfo("en-US")
        Return String.Format(cultureInfo, "{0}", s)
    End Function
    ''' <summary>
    ''' Writes one file per day, LogyyyyMMdd.txt, in the application base directory.
    ''' </summary>
    Public Sub logErrorFile(sData As String)
        sData = sData & vbCrLf
        Dim sPath As String = $"{System.AppDomain.CurrentDomain.BaseDirectory}\Log{Now:yyyyMMdd}.txt"
        Try
            ' Write failures are swallowed so logging never throws; the text still goes to the
            ' console.
            System.IO.File.AppendAllText(sPath, sData)
        Catch ex As Exception
        End Try
        Console.Write(sData)
    End Sub
    ''' <summary>
    ''' Reads digits at positions 0-3, 5-6 and 8-9, so "yyyy-MM-dd" with any separators and trailing
    ''' text works.
    ''' </summary>
    Public Function String2Date(ByVal sDate As String) As Date
        Dim server_dt As Date
        Try
            Dim Dia As String = ""
            Dim Mes As String = ""
            Dim Ano As String = ""
            Ano = sDate.Substring(0, 4)
            Mes = sDate.Substring(5, 2)
            Dia = sDate.Substring(8, 2)
            ' DateSerial rolls over out-of-range parts instead of failing, and a non-numeric part
            ' becomes 0 through Val2.
            server_dt = DateSerial(Convert.ToInt32(Val2(Ano)), Convert.ToInt32(Val2(Mes)), Convert.ToInt32(Val2(Dia)))

        Catch ex As Exception
            ' Short or Nothing input lands here, and the result includes the current time of day.
            server_dt = Now

        End Try
        Return server_dt
    End Function
End Class
