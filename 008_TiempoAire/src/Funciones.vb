Imports System.IO
Imports MySqlConnector

''' <summary>
''' Helpers shared by Servicios and the forms: the message boxes, the text encoding of the
''' credentials file, files and folders, the update check and the host's database (SQL Server, or
''' MySQL when the connection string names it).
''' </summary>
Module Funciones

    ''' <summary>
    ''' The image codes of frmMensaje.
    ''' </summary>
    Public Enum TipoMensaje
        Informacion = 1
        Pregunta = 2
        Exclamacion = 3
        [Error] = 4
    End Enum

    ''' <summary>
    ''' Some callers pass MsgBoxStyle values (16, 32, 48, 64); they are turned into frmMensaje's
    ''' image codes.
    ''' </summary>
    Public Sub MyMessage(ByVal Mensaje As String, ByVal Tipo As Integer, ByVal Titulo As String)
        Select Case Tipo
            Case MsgBoxStyle.Critical : Tipo = TipoMensaje.Error
            Case MsgBoxStyle.Question : Tipo = TipoMensaje.Pregunta
            Case MsgBoxStyle.Exclamation : Tipo = TipoMensaje.Exclamacion
            Case MsgBoxStyle.Information : Tipo = TipoMensaje.Informacion
        End Select
        Dim Forma As New frmMensaje(Mensaje, Tipo, Titulo)
        Forma.StartPosition = FormStartPosition.CenterScreen
        Forma.ShowDialog()
    End Sub

    Public Function Question(ByVal Mensaje As String, ByVal Boton As Integer, ByVal Titulo As String) As Boolean
        Dim Forma As New frmPregunta(Mensaje, Boton, Titulo)
        Forma.StartPosition = FormStartPosition.CenterScreen
        Forma.ShowDialog()
        Return Forma.bRespuesta
    End Function

    ''' <summary>
    ''' 006's Decrypta. A line missing from the file (Nothing) reads as "".
    ''' </summary>
    Public Function Desencripta(ByVal Texto As String, ByVal Llave As Integer) As String
        If Texto Is Nothing Then Return ""
        Return New SolbeTra.GlobalFunctions().Decrypta(Texto, Llave)
    End Function

    ''' <summary>
    ''' The counterpart of Desencripta: every character code goes up by the offset Decrypta takes off.
    ''' </summary>
    Public Function Encripta(ByVal Texto As String, ByVal Llave As Integer) As String
        Dim nPosiciones As Long = (Llave / 256) * 4
        Dim Cad As String = ""
        For nPos As Integer = 1 To Len(Texto)
            Cad = Cad & Chr(Asc(Mid(Texto, nPos, 1)) + nPosiciones)
        Next
        Return Cad
    End Function

    Public Function QuitaAcentos(ByVal Texto As String) As String
        Return New String(Texto.Normalize(Text.NormalizationForm.FormD).Where(Function(c) Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark).ToArray())
    End Function

    Public Sub CreaCarpeta(ByVal Ruta As String)
        If Not Directory.Exists(Ruta) Then Directory.CreateDirectory(Ruta)
    End Sub

    Public Function ExisteArchivo(ByVal Ruta As String) As Boolean
        Return File.Exists(Ruta)
    End Function

    ''' <summary>
    ''' Asks the update service for the newest version; when it is newer than this one, tells the
    ''' user what changed and where to get it. Without the service (offline) nothing happens.
    ''' </summary>
    Public Sub ComprobarVersion()
        Try
            Dim WS As New Actualiza.wsActualizar
            WS.Timeout = 5000
            Dim sVersion As String = WS.NuevaVersionTAE()
            If sVersion <> "" AndAlso New Version(sVersion) > Reflection.Assembly.GetExecutingAssembly().GetName().Version Then
                MyMessage("Hay una nueva versión (" & sVersion & ")" & vbNewLine & WS.InfoCambiosTAE() & vbNewLine & vbNewLine & "Descárguela de " & WS.LigadeDescargaTAE(), TipoMensaje.Informacion, "Actualización")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function CreaDataTable(ByVal sSQL As String, ByVal sCadenaDeConexion As String) As DataTable
        If Not UCase(sCadenaDeConexion).Contains("MYSQL") Then Return New SolbeTra.GlobalFunctions().SQLTable(sSQL, sCadenaDeConexion)
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sSQL, sCadenaDeConexion)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Public Function execSQL(ByVal sSQL As String, ByVal sCadenaDeConexion As String) As Boolean
        If Not UCase(sCadenaDeConexion).Contains("MYSQL") Then Return New SolbeTra.GlobalFunctions().ExecSQL(sSQL, sCadenaDeConexion) = "Ok."
        Using cn As New MySqlConnection(sCadenaDeConexion)
            cn.Open()
            Call New MySqlCommand(sSQL, cn).ExecuteNonQuery()
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Writes the credentials file (IDPOS, PIN, name, e-mail, each line encoded) and hands IDPOS and
    ''' PIN to the form that opened the registration, or "Ok." to Servicios. Without a path the
    ''' file goes where Servicios keeps it.
    ''' </summary>
    Public Sub GuardaDatosPDV(ByVal Padre As Object, ByVal ArchivoDLL As String, ByVal IDPOS As String, ByVal PIN As String, ByVal Nombre As String, ByVal Correo As String)
        If ArchivoDLL = "" Then ArchivoDLL = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SolbeRix", "tmabep.dll")
        CreaCarpeta(Path.GetDirectoryName(ArchivoDLL))
        File.WriteAllLines(ArchivoDLL, {Encripta(IDPOS, 777), Encripta(PIN, 777), Encripta(Nombre, 777), Encripta(Correo, 777)})
        If TypeOf Padre Is Servicios Then
            Padre.Respuesta = "Ok."
        Else
            Padre.IDPOS = IDPOS
            Padre.PIN = PIN
        End If
    End Sub

    ''' <summary>
    ''' The registration was given up: the opening form reads "Salir" in its IDPOS.
    ''' </summary>
    Public Sub CancelaDatosPDV(ByVal Padre As Object)
        If TypeOf Padre Is Servicios Then
            Padre.Respuesta = "Operación cancelada por el usuario"
        Else
            Padre.IDPOS = "Salir"
        End If
    End Sub

End Module
