' Exposes a COM-visible entry point that maps a text operation code either to a modal form or to a
' query on one of two service objects. Each call to LlamaAlServicio clears Respuesta, makes sure
' the data folder exists and runs a version check. When it is given a connection string, it also
' makes sure the abonostae table exists before doing anything else. Most operations open a form
' that receives this instance and the path of a local credentials file, then return Respuesta once
' the form closes. The two balance queries read the ID and PIN from that file and call the
' matching service.
Imports System.Data.SqlClient
Imports System.IO

Imports TiempoAire.Tae
Imports TiempoAire.PagoServicios
''' <summary>
''' ComClass uses the three constants below as the COM class, interface and events identifiers; COM
''' clients registered against these values depend on them staying the same.
''' </summary>
<ComClass(Servicios.ClassId, Servicios.InterfaceId, Servicios.EventsId)>
Public Class Servicios
#Region "Variables públicas"
    Public Const ClassId As String = "3550363b-ec84-4bcb-b9a9-75eea6828e08"
    Public Const InterfaceId As String = "0d2f696c-b599-402c-b0c4-29cd2f420e37"
    Public Const EventsId As String = "ac21508f-8505-46d1-91d6-40e6a28b95e2"
    ''' <summary>
    ''' A field, emptied at the start of every call, so an operation that doesn't set it returns "".
    ''' </summary>
    Public Respuesta As String = ""
#End Region

#Region "Variables Privadas"

    ''' <summary>
    ''' Filled by each balance query from the credentials file, and kept on the instance afterwards.
    ''' </summary>
    Dim IDPOS As String = ""
    Dim PIN As String = ""
    ''' <summary>
    ''' TAE serves CUENTASPAGO and CONSULTASALDO; SRV serves CONSULTASALDOSRV.
    ''' </summary>
    Dim TAE As New Global.TiempoAire.Tae.TiempoAire
    Dim SRV As New Global.TiempoAire.PagoServicios.PagosServicios
    ' The user's application data folder: the machine-wide one is not writable for every user.
    Dim sArchivoDLL As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SolbeRix", "tmabep.dll")

#End Region

#Region "Funciones Públicas"

    ''' <summary>
    ''' Every path returns a string: Respuesta as left by a form, a balance, "Ok.", a fixed error
    ''' text, or the message of an exception raised inside. ProveedorTiempoAire is used only by
    ''' RECARGA; Venta and Usuario are used only by RECARGA and PAGOSERVICIOS.
    ''' </summary>
    Public Function LlamaAlServicio(ByVal Operacion As String, Optional ProveedorTiempoAire As String = "", Optional Venta As Integer = 0, Optional Usuario As String = "", Optional sCadenaDeConexionSolbeRix As String = "") As String
        Try
            Respuesta = ""

            ' Creates the folder of the credentials file before any form or query uses that path.
            Funciones.CreaCarpeta(Path.GetDirectoryName(sArchivoDLL))

            Funciones.ComprobarVersion()

            ' An empty connection string skips the table check, so callers without a database can
            ' still reach every operation.
            If sCadenaDeConexionSolbeRix <> "" Then
                If Not ActualizaBDSolbeRix(sCadenaDeConexionSolbeRix) Then
                    ' Returns before the dispatch, so no form opens when the table is missing and
                    ' cannot be created.
                    Return "No puede utilizar este componente, la base de datos aun no esta preparada para poder usar estos módulos." & vbNewLine & "Póngase en contacto con el fabricante"
                End If
            End If

            Select Case Operacion
                Case "ACERCADE"
                    ' frmAcerca gets no reference to this instance, so this case returns the empty
                    ' Respuesta set at the start.
                    Dim FormularioCargado As New frmAcerca
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "RECARGA"
                    ' ShowDialog blocks until the form closes, so Respuesta is read only after the
                    ' form, which holds this instance, has had its chance to set it.
                    Dim FormularioCargado As New frmRecargaTAE(Me, sArchivoDLL, ProveedorTiempoAire, Venta, Usuario)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "REPORTAPAGO"
                    Dim FormularioCargado As New frmDepositos(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "ALTAPDV"
                    Dim FormularioCargado As New frmAltaPDV(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "NUEVAESTACION"
                    Dim FormularioCargado As New frmRecuperaIDPOS(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "CUENTASPAGO"
                    Dim sCta As String = TAE.ConsultaCtaBanco
                    ' Each | becomes a line break and each ; a blank line; for example, A|B;C
                    ' shows as A, B, a blank line, then C.
                    sCta = sCta.Replace("|", vbNewLine)
                    sCta = sCta.Replace(";", vbNewLine & vbNewLine)
                    ' Both branches return "Ok.", so the return value does not tell the caller
                    ' whether the accounts were shown.
                    If Not String.IsNullOrEmpty(sCta) Then
                        Funciones.MyMessage(sCta, Funciones.TipoMensaje.Informacion, "Información de cuentas")
                        Return "Ok."
                    Else
                        Funciones.MyMessage("No se puede mostrar la información en este momento, inténtelo nuevamente más tarde", Funciones.TipoMensaje.Error, "Información de cuentas")
                        Return "Ok."
                    End If
                Case "CONSULTAPAGOS"
                    Dim FormularioCargado As New frmConsultaDepositos(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "CONSULTASALDO"
                    ' Stored in Respuesta as well as returned, so the field matches the returned
                    ' text.
                    Respuesta = ConsultaSaldo()
                    Return Respuesta
                Case "CONSULTARECARGAS"
                    Dim FormularioCargado As New frmConsultaMovimientos(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "PAGOSERVICIOS"
                    Dim FormularioCargado As New frmPagodeServicios(Me, sArchivoDLL, Venta, Usuario)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "CONSULTASALDOSRV"
                    Respuesta = ConsultaSaldoSRV()
                    Return Respuesta
                Case "CONSULTAMOVSSRV"
                    Dim FormularioCargado As New frmConsultaMovimientosServicios(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "CONSULTAPAGOSSRV"
                    Dim FormularioCargado As New frmConsultaDepositosServicios(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta
                Case "REPORTAPAGOSRV"
                    Dim FormularioCargado As New frmDepositosServicios(Me, sArchivoDLL)
                    FormularioCargado.StartPosition = FormStartPosition.CenterScreen
                    FormularioCargado.ShowDialog()
                    Return Respuesta

                Case Else
                    ' Unknown codes get this text only after the folder, version and table steps
                    ' above have already run.
                    Return "Operación inválida"

            End Select

        Catch ex As Exception
            ' Any exception, including those from the folder, version or database steps, becomes
            ' the returned text instead of propagating to the COM caller.
            Return ex.Message
        End Try
    End Function

#End Region


#Region "Funciones Privadas"

    ''' <summary>
    ''' Reads the first two lines of the credentials file as ID and PIN, passes each through
    ''' Funciones.Desencripta with 777, asks TAE for the balance and formats it as currency.
    ''' </summary>
    Private Function ConsultaSaldo() As String
        Dim sSaldo As String = ""
        ' A missing file returns a generic message without contacting the service.
        If Not Funciones.ExisteArchivo(sArchivoDLL) Then
            Return "La operación no pudo ser procesada correctamente, inténtelo más tarde"
        End If
        Try
            Dim SR As StreamReader
            SR = New StreamReader(sArchivoDLL)
            Dim Linea As String = ""
            Dim y As Integer = 0

            Do
                y += 1
                Linea = SR.ReadLine()
                Select Case y
                    Case 1
                        IDPOS = Funciones.Desencripta(Linea, 777)
                    Case 2
                        PIN = Funciones.Desencripta(Linea, 777)
                        Linea = Nothing
                End Select
            Loop While Not Linea Is Nothing
            SR.Close()

            ' The service reports failure as message text, which is returned as it is because
            ' FormatCurrency would throw on it.
            sSaldo = TAE.ConsultaSaldo(IDPOS, PIN)
            If sSaldo.IndexOf("No es posible consultar su saldo en este momento.") >= 0 Then
                Return sSaldo
            End If

            ' FormatCurrency uses the current culture's currency format; any other non-numeric
            ' reply throws and is caught below.
            Return FormatCurrency(sSaldo)

        Catch ex As Exception
            ' Errors come back as text that includes the exception message, not as an exception.
            Return "La operación no pudo ser procesada correctamente" & vbNewLine & vbNewLine & "Motivo:" & vbNewLine & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Same steps as ConsultaSaldo, except the balance comes from SRV.SaldosServicios; a change to
    ''' the file layout has to be made in both methods.
    ''' </summary>
    Private Function ConsultaSaldoSRV() As String
        Dim sSaldo As String = ""
        If Not Funciones.ExisteArchivo(sArchivoDLL) Then
            Return "La operación no pudo ser procesada correctamente, inténtelo más tarde"
        End If
        Try
            Dim SR As StreamReader
            SR = New StreamReader(sArchivoDLL)
            Dim Linea As String = ""
            Dim y As Integer = 0

            Do
                y += 1
                Linea = SR.ReadLine()
                Select Case y
                    Case 1
                        IDPOS = Funciones.Desencripta(Linea, 777)
                    Case 2
                        PIN = Funciones.Desencripta(Linea, 777)
                        Linea = Nothing
                End Select
            Loop While Not Linea Is Nothing
            SR.Close()

            ' Same failure-text check as ConsultaSaldo before formatting.
            sSaldo = SRV.SaldosServicios(IDPOS, PIN)
            If sSaldo.IndexOf("No es posible consultar su saldo en este momento.") >= 0 Then
                Return sSaldo
            End If

            Return FormatCurrency(sSaldo)

        Catch ex As Exception
            Return "La operación no pudo ser procesada correctamente" & vbNewLine & vbNewLine & "Motivo:" & vbNewLine & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns True when abonostae already exists or has just been created; any exception,
    ''' including a failed connection, gives False.
    ''' </summary>
    Private Function ActualizaBDSolbeRix(ByVal sCadenaDeConexion As String) As Boolean
        Try
            ' The dialect is chosen from the text: a connection string containing mysql in any
            ' letter case gets the MySQL statements, and every other one gets the SQL Server
            ' statements.
            If UCase(sCadenaDeConexion).IndexOf("MYSQL") >= 0 Then

                ' SHOW TABLES LIKE returns one row per matching table, so a count above zero means
                ' the table exists.
                Dim dtDatos As DataTable = Funciones.CreaDataTable("SHOW TABLES LIKE 'abonostae'", sCadenaDeConexion)

                If dtDatos.Rows.Count > 0 Then
                    Return True
                Else
                    Dim sSql As String = "CREATE TABLE abonostae (id INT NOT NULL, IDPOS VARCHAR (15), nombre VARCHAR (200), correo VARCHAR (200), fechaDeOperacion DATE, banco VARCHAR (50), cuenta VARCHAR (25), tipoDePago VARCHAR (25), folioDelPago VARCHAR (50), importe FLOAT DEFAULT '0', comentario VARCHAR (200), usufecha DATE, confirmado TINYINT (1) DEFAULT '0', PRIMARY KEY(id))  TYPE = MyISAM"
                    ' Returns what execSQL reports, so a failed CREATE gives False and
                    ' LlamaAlServicio stops. Here id has no automatic numbering.
                    Return Funciones.execSQL(sSql, sCadenaDeConexion)
                End If
            Else

                ' The table is matched by name only, so a table called abonostae in any schema
                ' counts as present.
                Dim dtDatos As DataTable = Funciones.CreaDataTable("SELECT TABLE_NAME from Information_Schema.Tables WHERE TABLE_NAME = 'abonostae'", sCadenaDeConexion)

                If dtDatos.Rows.Count > 0 Then
                    Return True
                Else
                    ' Unlike the MySQL definition, this one numbers ID with IDENTITY(1,1) and
                    ' defaults usufecha to the current date.
                    Dim sSql As String = "CREATE TABLE [dbo].[abonostae]([ID] [int] IDENTITY(1,1) NOT NULL,[IDPOS] [nvarchar](15) NOT NULL,[nombre] [nvarchar](200) NOT NULL,[correo] [nvarchar](200) NOT NULL,[fechaDeOperacion] [smalldatetime] NOT NULL,[banco] [nvarchar](50) NOT NULL,[cuenta] [nvarchar](25) NOT NULL,[tipoDePago] [nvarchar](25) NOT NULL,[folioDelPago] [nvarchar](50) NOT NULL,[importe] [float] NOT NULL DEFAULT ((0)),[comentario] [nvarchar](200) NULL,[usufecha] [smalldatetime] NOT NULL DEFAULT (getdate()),[confirmado] [smallint] NOT NULL DEFAULT ((0)),CONSTRAINT [PK_abonos] PRIMARY KEY CLUSTERED ([ID](Asc))WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]) ON [PRIMARY]"
                    Return Funciones.execSQL(sSql, sCadenaDeConexion)
                End If


            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
