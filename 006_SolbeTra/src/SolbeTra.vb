Imports System.IO
Imports System
Imports System.Data
Imports System.Math
Imports ADOR.Recordset
Imports ADOR

Imports CFDI33.net.solberix.poscloud
Imports System.Security.Cryptography
Imports System.Text
Imports CFDI33.SQLiteWeb
Imports System.Runtime.InteropServices


<ComClass(SolbeTra.ClassId, SolbeTra.InterfaceId, SolbeTra.EventsId)> _
    Partial Public Class SolbeTra
    Public sb As New CFDI33.SQLiteBuilder
    Public cuentaCydaRo As String = ""
    Public MensajeError As String
    ''' <summary>
    ''' Set by almacen from the device record and returned unchanged by recuperaAlmacen, so it stays
    ''' 0 on a fresh instance until almacen succeeds.
    ''' </summary>
    Dim m_almacen As Integer
    Dim m_usuario As String
    Dim m_password As String
    ''' <summary>
    ''' Account key sent as the first argument of every SQLiteWeb call. StartGalviRen fills it
    ''' either from the user record's RowKey or from the text that follows the "Ok." prefix in the
    ''' remote validation reply.
    ''' </summary>
    Dim m_rfc As String = ""
    ''' <summary>
    ''' Endpoint given to each new SQLiteWeb client. It changes only when the rfcs lookup in
    ''' StartGalviRen succeeds, so on a fresh instance it stays empty if that lookup fails.
    ''' </summary>
    Dim m_url As String = ""
    ''' <summary>
    ''' Result of the most recent SQLiteWeb call. It is Nothing until the first query runs, and
    ''' lastError and IsOk test for that case.
    ''' </summary>
    Dim m_result As SQLiteResult


    ''' <summary>
    ''' Gate checked by SQLSelect, SQLSelectAsDataTable, SQLSelectId, SQLExec and getFenriBexCloud.
    ''' StartGalviRen leaves it True only after both the credential check and the licence check
    ''' pass.
    ''' </summary>
    Dim AccessGranted As Boolean
    Dim AccessWebMi As Boolean
    Dim AccessWebMiAdmin As Boolean
    ''' <summary>
    ''' Trimmed, lowercased RFC from the user record. It is exposed through rfcFacturacion and can
    ''' be overwritten through SetrfcFacturacion.
    ''' </summary>
    Dim rfc As String = ""
    Dim servidorAzure As String = ""
    Public AppPath As String = ""
    Public ServidorCassandra As String = ""
    Public FenriBexCLOUD As FenriBexCLOUD
    Public POSServer As String = ""
    Public POSPort As Integer = 0
    Dim m_machineId As String = ""
    Dim m_machineName As String = ""

    ''' <summary>
    ''' COM registration identifiers for the class, its interface and its events. COM clients
    ''' registered against these values stop finding the class if they change.
    ''' </summary>
    Public Const ClassId As String = "a3e7b94c-989d-4089-8bbc-4e1fd8c24ad5"
    Public Const InterfaceId As String = "b2bf8f9b-a03c-49a7-89ce-a4376e23fba1"
    Public Const EventsId As String = "6cd58991-0fe2-4603-8889-c0781b70ef02"

    ''' <summary>
    ''' Registers the resolver at construction, so dependency DLLs placed beside this assembly can
    ''' be found when the hosting process does not probe that folder. Each new instance adds one
    ''' more handler.
    ''' </summary>
    Public Sub New()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf Me.CurrentDomain_AssemblyResolve
    End Sub
    Private Function CurrentDomain_AssemblyResolve(sender As Object, args As ResolveEventArgs) As System.Reflection.Assembly
        Dim assemblyDomain = CType(sender, AppDomain)

        Dim an = args.Name.Split(","c)
        Dim n = an(0)


        Dim systemDirectory As String = System.Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory()
        If System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), n + ".dll")) Then
            ' LoadFile loads by path and does no version check, so whatever Foo.dll sits in the
            ' folder is returned for any requested version.
            Return System.Reflection.Assembly.LoadFile(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), n + ".dll"))
        Else
            ' Fallback when no DLL is in the folder: only an already loaded assembly whose full
            ' name matches the request exactly is returned.
            For Each a In assemblyDomain.GetAssemblies()
                If a.FullName = args.Name Then Return a
            Next
            Return Nothing
        End If


    End Function
    Public ReadOnly Property machineId As String
        Get
            Return m_machineId
        End Get
    End Property
    Public ReadOnly Property machineName As String
        Get
            Return m_machineName
        End Get
    End Property
    Public Function getUrl() As String
        Return m_url
    End Function

    Public Function getFenriBexCloud() As FenriBexCLOUD

        ' Without a successful StartGalviRen, callers get Nothing here.
        If Not AccessGranted Then
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Expects text laid out as yyyy-MM-dd. The year is read from characters 0–3, the month from
    ''' 5–6 and the day from 8–9. Input shorter than 10 characters makes Substring throw.
    ''' </summary>
    Private Function String2Date(ByVal sDate As String) As Date
        Dim sYear As String = sDate.Substring(0, 4)
        Dim sMonth As String = sDate.Substring(5, 2)
        Dim sDay As String = sDate.Substring(8, 2)
        Return DateSerial(Val2(sYear), Val2(sMonth), Val2(sDay))
    End Function

    ''' <summary>
    ''' Returns the GUID in its default hyphenated form, which is 36 lowercase characters.
    ''' </summary>
    Public Function NewGuid()
        Return System.Guid.NewGuid.ToString()
    End Function

    Public Sub verifiLicence(ByVal guid As String, name As String)

    End Sub

    ''' <summary>
    ''' Signs in and loads the account's connection settings. It first tries the local user record.
    ''' Only when that lookup does not answer "Ok." does it fall back to remote validation through
    ''' the pos service. Both paths then check the licence and load the rfcs record that supplies
    ''' m_url and the server fields. Every outcome is reported through MensajeError and
    ''' AccessGranted, and any exception ends up only in MensajeError.
    ''' </summary>
    Public Sub StartGalviRen(ByVal Usuario As String, ByVal Password As String)
        m_usuario = Usuario
        m_password = Password
        ' Cleared before the attempt, so a leftover message from an earlier call is not read as
        ' the result of this one.
        MensajeError = ""
        servidorAzure = ""
        Try

            Dim u As usuarioscydaro
            ' The user record is looked up by the trimmed, uppercased user name. The password
            ' comparison on the next line trims only the stored value and is case-sensitive.
            u = New usuarioscydaro(Usuario.Trim.ToUpper)
            u.obtenerUsuario()
            If u.Mensaje = "Ok." Then
                If u.password.Trim <> Password Then
                    MensajeError = "Error: Usuario o password erroneo"
                    Exit Sub
                End If
                If u.webmi = "1" Then
                    AccessWebMi = True
                Else
                    AccessWebMi = False
                End If
                If u.webmiAdmin = "1" Then
                    AccessWebMiAdmin = True
                Else
                    AccessWebMiAdmin = False
                End If
                ' Set before the licence checks. Each later failure in this branch sets it back to
                ' False before exiting.
                AccessGranted = True
                rfc = u.RFC.Trim.ToLower
                m_rfc = u.RowKey

                Dim cuentacorreo As String = ""
                cuentacorreo = u.RowKey
                'valida licencia
                If u.RowKey.IndexOf("@") > 0 Then
                    Dim i1 As Integer = u.RowKey.IndexOf("@")
                    cuentacorreo = u.RowKey.Substring(0, i1).ToUpper
                End If


                Dim l As mensajesxml.licencias
                l = New mensajesxml.licencias(cuentacorreo)
                l.obtenerLicencia()
                If l.Mensaje <> "Ok." Then
                    MensajeError = l.Mensaje
                    AccessGranted = False
                    Exit Sub
                End If

                ' Both sides are compared as strings. The zero-padded yyyy-MM-dd form sorts
                ' chronologically, provided the stored end date uses the same form. Because the
                ' test is strictly greater, a licence whose end date equals today's text is
                ' already treated as expired.
                If l.fechaFinDeLicencia > Now.ToString("yyyy-MM-dd") Then
                Else
                    MensajeError = "La licencia de uso de cydaro ha caducado"
                    AccessGranted = False
                    Exit Sub
                End If

                ' Taken from the user record first. The rfcs record below overwrites it when that
                ' lookup succeeds.
                servidorAzure = u.servidorAzure

                Dim r As rfcs
                r = New rfcs(rfc.Trim.ToUpper)
                r.obtenerRfc()
                If r.Mensaje = "Ok." Then

                    ' Each nullable field from the rfcs record is coalesced to "", so later string
                    ' calls on these fields do not fail on Nothing.
                    m_url = If(r.url Is Nothing, "", r.url)
                    ServidorCassandra = If(r.cassandra Is Nothing, "", r.cassandra)
                    servidorAzure = If(r.azureserver Is Nothing, "", r.azureserver)
                    cuentaCydaRo = If(r.RowKey Is Nothing, "", r.RowKey)
                    POSServer = If(r.posserver Is Nothing, "", r.posserver)
                    POSPort = Val2(r.posport)

                End If


                ' The local-user path ends here, whether or not the rfcs lookup succeeded.
                Exit Sub
            End If

            ' Fallback for users not found locally: the remote service validates the credentials.
            Dim p As CFDI33.net.solberix.poscloud.pos
            Dim rs As String
            p = New CFDI33.net.solberix.poscloud.pos
            rs = p.validaUsuarioCydaRo(m_usuario, m_password)
            ' A reply shorter than three characters makes Substring throw, and the catch block
            ' reports it. For a reply like "Ok.ABC123", m_rfc becomes "ABC123".
            If rs.Substring(0, 3) = "Ok." Then
                m_rfc = rs.Substring(3)
                Console.WriteLine(rs)
                AccessGranted = True
            Else
                MensajeError = rs
                AccessGranted = False
                Exit Sub
            End If


            'valida licencia

            Dim l1 As mensajesxml.licencias
            ' In this path the licence key is the whole account key uppercased, with no trimming
            ' at "@".
            l1 = New mensajesxml.licencias(m_rfc.ToUpper)
            l1.obtenerLicencia()
            If l1.Mensaje <> "Ok." Then
                MensajeError = l1.Mensaje
                AccessGranted = False
                Exit Sub
            End If

            If l1.fechaFinDeLicencia > Now.ToString("yyyy-MM-dd") Then
            Else
                MensajeError = "La licencia de uso de cydaro ha caducado"
                AccessGranted = False
                Exit Sub
            End If
            AccessGranted = True


            Dim re As rfcs
            re = New rfcs(m_rfc.Trim.ToUpper)
            re.obtenerRfc()
            If re.Mensaje = "Ok." Then
                m_url = If(re.url Is Nothing, "", re.url)
                ServidorCassandra = If(re.cassandra Is Nothing, "", re.cassandra)
                servidorAzure = If(re.azureserver Is Nothing, "", re.azureserver)
                cuentaCydaRo = re.RowKey
                POSServer = If(re.posserver Is Nothing, "", re.posserver)
                POSPort = Val2(re.posport)
            End If

            ' Reduces the account to the part before "@", uppercased, the same rule the first path
            ' applies to its licence key.
            If cuentaCydaRo.IndexOf("@") > 0 Then
                Dim i1 As Integer = cuentaCydaRo.IndexOf("@")
                cuentaCydaRo = cuentaCydaRo.Substring(0, i1).ToUpper

            End If

        Catch ex As Exception
            MensajeError = ex.Message
        End Try
    End Sub


    Public Function rfcFacturacion() As String
        Return rfc
    End Function

    ''' <summary>
    ''' Replaces the RFC returned by rfcFacturacion and echoes the new value back.
    ''' </summary>
    Public Function SetrfcFacturacion(ByVal rfc As String) As String
        Me.rfc = rfc
        Return Me.rfc
    End Function
    Public Function getUsuario() As String
        Return m_usuario
    End Function
    ''' <summary>
    ''' CreateInsert, CreateUpdate, CreateQuery, SQL, AddField and Reset only forward to sb.
    ''' Statements are built there and then run through Exec or read through getSQL.
    ''' </summary>
    Public Sub CreateInsert(ByVal TableName As String)
        sb.CreateInsert(TableName)
    End Sub
    Public Sub CreateUpdate(ByVal TableName As String, ByVal Condition As String)
        sb.CreateUpdate(TableName, Condition)
    End Sub
    Public Function CreateQuery() As String
        Return sb.CreateQuery
    End Function
    Public Function SQL() As String
        Return sb.SQL
    End Function
    Public Sub AddField(ByVal FieldName As String, ByVal Value As String)
        sb.AddField(FieldName, Value)
    End Sub
    Public Sub AddField(ByVal FieldName As String, ByVal Value As Double)
        sb.AddField(FieldName, Value)
    End Sub
    Public Sub AddField(ByVal FieldName As String, ByVal Value As Date)
        sb.AddField(FieldName, Value)
    End Sub

    ''' <summary>
    ''' Runs a query and returns it as an ADO Recordset for COM callers. A new SQLiteWeb client is
    ''' created for each call and pointed at m_url. A denied call returns Nothing and sets
    ''' MensajeError to "Denegado". Exceptions are stored with ex.ToString, which includes the stack
    ''' trace.
    ''' </summary>
    Public Function SQLSelect(ByVal SQL As String) As ADOR.Recordset

        If Not AccessGranted Then
            MensajeError = "Denegado"
            Return Nothing
        End If
        MensajeError = ""
        Try
            Dim ws As SQLiteWeb
            ws = New SQLiteWeb
            ws.Url = m_url
            ' The account key selects the remote database. The remaining credentials are fixed for
            ' every call in this class.
            m_result = ws.SelectSQL(m_rfc, "sqluser", "YOUR_PASSWORD", SQL)
            If m_result.IsOk = True Then
                Return ConvertToRecordset(m_result.Table)
            Else
                MensajeError = m_result.LastError
                Return Nothing
            End If
        Catch ex As Exception
            MensajeError = ex.ToString
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same flow as SQLSelect, but returns the DataTable directly and stores only ex.Message on
    ''' exceptions.
    ''' </summary>
    Public Function SQLSelectAsDataTable(ByVal SQL As String) As DataTable

        If Not AccessGranted Then
            MensajeError = "Denegado"
            Return Nothing
        End If
        MensajeError = ""
        Try
            Dim ws As SQLiteWeb
            ws = New SQLiteWeb
            ws.Url = m_url
            m_result = ws.SelectSQL(m_rfc, "sqluser", "YOUR_PASSWORD", SQL)
            If m_result.IsOk = True Then
                Return m_result.Table
            Else
                MensajeError = m_result.LastError
                Return Nothing
            End If
        Catch ex As Exception
            MensajeError = ex.Message
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Executes a statement and returns the identifier the service reports. Return Nothing in an
    ''' Integer function yields 0, so 0 can mean denial, a remote error or an exception;
    ''' MensajeError tells these apart.
    ''' </summary>
    Public Function SQLSelectId(ByVal SQL As String) As Integer
        If Not AccessGranted Then
            MensajeError = "Denegado"
            Return Nothing
        End If
        MensajeError = ""
        Try
            Dim ws As SQLiteWeb
            ws = New SQLiteWeb
            ws.Url = m_url
            m_result = ws.ExecSQL_ID(m_rfc, "sqluser", "YOUR_PASSWORD", SQL)
            If m_result.IsOk = True Then
                Return m_result.LastID
            Else
                MensajeError = m_result.LastError
                Return Nothing
            End If

        Catch ex As Exception
            MensajeError = ex.ToString
            Return Nothing
        End Try
    End Function
    Public Function errorMensaje() As String
        Return MensajeError
    End Function
    ''' <summary>
    ''' Builds the pending statement from sb and runs it through SQLExec. It returns "Ok." or error
    ''' text.
    ''' </summary>
    Public Function Exec() As String
        sb.CreateQuery()
        Return SQLExec(sb.SQL)
    End Function
    ''' <summary>
    ''' Builds the pending statement without executing it, so the generated SQL can be inspected.
    ''' </summary>
    Public Function getSQL() As String
        sb.CreateQuery()
        Return sb.SQL
    End Function
    Public Sub Reset()
        sb.Reset()
    End Sub
    ''' <summary>
    ''' Returns "Ok." on success and otherwise the error text itself. The denied path returns its
    ''' message without touching MensajeError or m_result.
    ''' </summary>
    Public Function SQLExec(ByVal SQL As String) As String

        If Not AccessGranted Then
            Return "No tiene permitido el acceso"
        End If

        MensajeError = ""
        Try
            Dim ws As SQLiteWeb
            ws = New SQLiteWeb
            ws.Url = m_url
            m_result = ws.ExecSQL(m_rfc, "sqluser", "YOUR_PASSWORD", SQL)
            If m_result.IsOk = False Then
                MensajeError = m_result.LastError
                Return MensajeError
            End If
            Return "Ok."
        Catch ex As Exception
            MensajeError = ex.ToString
            Return ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Reads m_result, which denied calls leave untouched, so after a denial this still reports the
    ''' previous command's error.
    ''' </summary>
    Public Function lastError() As String
        If m_result Is Nothing Then
            Return "No se ha ejecutado ningun comando"
        End If
        Return m_result.LastError
    End Function
    Public Function getAccount() As String
        Return cuentaCydaRo
    End Function
    ''' <summary>
    ''' String form of the last result: "Ok.", the remote error text, or a notice that nothing has
    ''' run yet.
    ''' </summary>
    Public Function IsOk() As String
        If m_result Is Nothing Then
            Return "No se ha ejecutado ningun comando"
        End If
        If Not m_result.IsOk Then Return m_result.LastError
        Return "Ok."
    End Function
    Public Function authorizedAccess() As Boolean
        Return AccessGranted
    End Function
    ''' <summary>
    ''' String form of AccessGranted, "Ok." or "NO", for callers that test text rather than Boolean
    ''' values.
    ''' </summary>
    Public Function isAuthorized() As String
        If AccessGranted Then
            Return "Ok."
        End If
        Return "NO"
    End Function
    Public Function isWebmiAdmin() As Boolean
        Return AccessWebMiAdmin
    End Function
    Public Function isWebMiUser() As Boolean
        Return AccessWebMi
    End Function
    ''' <summary>
    ''' Builds a disconnected, client-side ADO Recordset from a DataTable. Fields are appended first
    ''' with types from TranslateType and nullability from AllowDBNull. Opening with Missing source
    ''' and connection gives an in-memory recordset, and each DataRow is then added as one record.
    ''' </summary>
    Public Shared Function ConvertToRecordset(ByVal inTable As DataTable) As ADOR.Recordset
        Dim result As ADOR.Recordset = New ADOR.Recordset()

        result.CursorLocation = CursorLocationEnum.adUseClient

        Dim inColumns As System.Data.DataColumnCollection = inTable.Columns

        For Each inColumn As System.Data.DataColumn In inColumns
            result.Fields.Append(inColumn.ColumnName, TranslateType(inColumn.DataType), inColumn.MaxLength, If(inColumn.AllowDBNull, FieldAttributeEnum.adFldIsNullable, FieldAttributeEnum.adFldUnspecified))
        Next

        result.Open(System.Reflection.Missing.Value, System.Reflection.Missing.Value, ADOR.CursorTypeEnum.adOpenDynamic, ADOR.LockTypeEnum.adLockOptimistic, 0)

        For Each dr As DataRow In inTable.Rows

            result.AddNew(System.Reflection.Missing.Value, System.Reflection.Missing.Value)

            For columnIndex As Integer = 0 To inColumns.Count - 1

                Try
                    ' A value ADO rejects for its field is skipped silently, so that field of the
                    ' record keeps its default and the remaining columns are still copied.
                    result.Fields(columnIndex).Value = dr(columnIndex)
                Catch ex As Exception
                End Try


            Next
        Next

        ' Positions the cursor on the first record for the caller. An empty table leaves the
        ' recordset at EOF.
        If result.RecordCount > 0 Then result.MoveFirst()
        Return result
    End Function
    ''' <summary>
    ''' Maps by the full CLR type name. Decimal becomes adCurrency, and every type not listed
    ''' (String, Guid, byte arrays and so on) falls through to adVarChar.
    ''' </summary>
    Private Shared Function TranslateType(ByVal columnType As Type) As DataTypeEnum

        Select Case columnType.UnderlyingSystemType.ToString()

            Case "System.Boolean"
                Return DataTypeEnum.adBoolean

            Case "System.Byte"
                Return DataTypeEnum.adUnsignedTinyInt

            Case "System.Char"
                Return DataTypeEnum.adChar

            Case "System.DateTime"
                Return DataTypeEnum.adDate

            Case "System.Decimal"
                Return DataTypeEnum.adCurrency

            Case "System.Double"
                Return DataTypeEnum.adDouble

            Case "System.Int16"
                Return DataTypeEnum.adSmallInt

            Case "System.Int32"
                Return DataTypeEnum.adInteger

            Case "System.Int64"
                Return DataTypeEnum.adBigInt

            Case "System.SByte"
                Return DataTypeEnum.adTinyInt

            Case "System.Single"
                Return DataTypeEnum.adSingle

            Case "System.UInt16"
                Return DataTypeEnum.adUnsignedSmallInt

            Case "System.UInt32"
                Return DataTypeEnum.adUnsignedInt

            Case "System.UInt64"
                Return DataTypeEnum.adUnsignedBigInt

            Case Else
                Return DataTypeEnum.adVarChar

        End Select

    End Function
    ''' <summary>
    ''' Asks the pos service for the device record and reads the warehouse from the fourth
    ''' colon-separated field, so a reply "a:b:c:12" stores 12. Fewer than four fields or a
    ''' non-numeric value throws. The method then returns "Error: " plus the raw reply and leaves
    ''' m_almacen unchanged.
    ''' </summary>
    Public Function almacen(ByVal idDispositivo As String) As String
        Dim s As String = ""
        Try

            Dim p As CFDI33.net.solberix.poscloud.pos
            p = New CFDI33.net.solberix.poscloud.pos
            s = p.obtenerDispositivo(m_rfc, idDispositivo)
            Dim sdispositivos As String()
            sdispositivos = s.Split(":"c)
            m_almacen = Convert.ToInt32(sdispositivos(3))
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + s
        End Try
    End Function

    Public Function recuperaAlmacen() As Integer
        Return m_almacen
    End Function
    ''' <summary>
    ''' Pass-through to the remote validation. It changes no state on this instance.
    ''' </summary>
    Function validaUsuarioCydaRo(Usaurio As String, Password As String) As String
        Dim p As CFDI33.net.solberix.poscloud.pos
        p = New CFDI33.net.solberix.poscloud.pos
        Return p.validaUsuarioCydaRo(Usaurio, Password)

    End Function
    ''' <summary>
    ''' Starts meeditor.exe from this assembly's folder without waiting for it. The arguments are
    ''' Formato, Uid, Estacion, AppPath, an empty slot and the converted connection string.
    ''' Referencias is not passed.
    ''' </summary>
    Sub iniciaEditor(ByVal Formato As String, ByVal Uid As String, ByVal Estacion As String, ByVal AppPath As String, ByVal Referencias As String, ByVal ConnectionString As String)

        Dim cp As GalviRenToolsV20
        cp = New GalviRenToolsV20
        Dim s As String = "'" & Formato & "' '" & Uid & "' '" & Estacion & "' '" & AppPath & "' '" & "' '" + cp.SQLNetConnection(ConnectionString) + "'"
        ' Each argument is first wrapped in single quotes, and every single quote is then turned
        ' into a double quote. A value that itself contains a single quote therefore splits the
        ' argument list.
        s = s.Replace("'", ControlChars.Quote)


        Dim RunWith As ProcessStartInfo = New ProcessStartInfo
        RunWith.FileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "meeditor.exe")
        RunWith.Arguments = s
        RunWith.UseShellExecute = False
        RunWith.RedirectStandardOutput = False
        RunWith.CreateNoWindow = False
        Process.Start(RunWith)


    End Sub
    Function insertaDispositivo(rfc As String, Concentrador As String, Nombre As String, Tipo As String, almacen As String, Descuento As String, SQlString As String) As String
        Dim p As CFDI33.net.solberix.poscloud.pos
        p = New CFDI33.net.solberix.poscloud.pos
        ' CInt throws on non-numeric Descuento text before the service is called.
        Return p.insertaDispositivos(rfc, Concentrador, Nombre, Tipo, almacen, CInt(Descuento), SQlString)
    End Function

    ''' <summary>
    ''' Authenticates a separate SolbeTra with the given credentials, so this instance's own session
    ''' and state are not used or changed. An empty device id is replaced with a new lowercase GUID
    ''' before the record is saved through that session.
    ''' </summary>
    Function insertarDispositivo2(usuario As String, password As String, iddispositivo As String, giro As String, nombrecomercial As String,
                                 direccion1 As String, latitud As String, longitud As String, correo As String, telefono As String, codigopostal As String) As String
        Try
            Dim galviren As SolbeTra
            galviren = New SolbeTra
            galviren.StartGalviRen(usuario, password)
            If Not galviren.authorizedAccess Then
                Return "No se pudo autorizar acceso a la nube"
            End If
            If String.IsNullOrEmpty(iddispositivo) Then
                iddispositivo = System.Guid.NewGuid.ToString.Trim.ToLower
            End If
            Dim d2 As dispositivo2
            d2 = New dispositivo2(galviren, iddispositivo)
            d2.giro = giro
            d2.nombrecomercial = nombrecomercial
            d2.direccion1 = direccion1
            d2.latitud = latitud
            d2.longitud = longitud
            d2.correo = correo
            d2.telefono = telefono
            d2.codigopostal = codigopostal
            d2.direccion1 = direccion1
            d2.correo = correo
            d2.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.ToString
        End Try
    End Function
    Function obtenerDispostivo(rfc As String, dispositivo As String) As String
        Dim p As CFDI33.net.solberix.poscloud.pos
        p = New CFDI33.net.solberix.poscloud.pos
        Return p.obtenerDispositivo(rfc, dispositivo)
    End Function
    Function salvaformato(fileName) As String
        Try

            Dim p As pos
            p = New pos
            ' Stores the file's bytes in the "formatos" store under its file name only, so the
            ' directory part of the path does not take part in the key.
            Return p.insertarBytes("formatos", Path.GetFileName(fileName), System.IO.File.ReadAllBytes(fileName))
        Catch ex As Exception
            Return "Error:" + ex.ToString
        End Try
    End Function
    Function regresaFormato(fileName As String) As String
        Try
            Dim p As pos
            p = New pos
            Dim b As Byte()
            ' Fetches by file name only but writes to the full path given, replacing any existing
            ' file there. An empty array counts as not found.
            b = p.obtenerBytes("formatos", Path.GetFileName(fileName))
            If b.Length = 0 Then Return "Error: No se encontro el formato " & Path.GetFileName(fileName)
            System.IO.File.WriteAllBytes(fileName, b)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " + ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Works with the session passed in, not Me. Only a device whose lookup answers "Ok." gets its
    ''' last-connection value updated; otherwise the lookup message is returned.
    ''' </summary>
    Public Function actualizaHoraDispositivo(ByVal galviren As SolbeTra, ByVal guid As String, ByVal fechaHora As String) As String
        Try
            Dim d As dispositivo
            d = New dispositivo(galviren, guid)
            d.obtenerdispositivo()
            If d.mensaje = "Ok." Then
                d.ultimaconexion = fechaHora
                d.insertOrUpdate()
                Return "Ok."

            Else
                Return d.mensaje
            End If
        Catch ex As Exception
            Return "Error: " + ex.ToString
        End Try
    End Function
    Public Sub SaveAsUTF8(ByVal sFile As String, ByVal sData As String)
        ' FileMode.Create truncates an existing file. UTF8Encoding.GetBytes emits no byte-order
        ' mark, so the file starts directly with the encoded text.
        Using oFileStream As FileStream = New FileStream(sFile, FileMode.Create)
            Dim bytes As Byte()
            bytes = New UTF8Encoding().GetBytes(sData)
            oFileStream.Write(bytes, 0, bytes.Length)
            oFileStream.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Runs a script through netscript.exe from this assembly's folder and returns everything the
    ''' script writes to standard output. A script name found in that folder is used with the full
    ''' path; otherwise the name is used as given and must exist on its own.
    ''' </summary>
    Function netscript(vbscript As String, Referencias As String, parameter As String) As String


        Dim cp As GalviRenToolsV20
        cp = New GalviRenToolsV20

        If System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), vbscript)) Then
            vbscript = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), vbscript)
        End If

        ' Replaces {app} in any letter case with the assembly folder, so "{APP}\lib.dll" becomes
        ' that folder followed by "\lib.dll".
        Referencias = System.Text.RegularExpressions.Regex.Replace(Referencias, "(?i)\{app\}", Function(m) System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location))

        If Not System.IO.File.Exists(vbscript) Then
            Return "Error archivo de script no existe:" & vbscript
        End If


        Dim argumentos As String = "'" & vbscript & "' '" & Referencias & "' '" & parameter + "'"

        ' Same quoting rule as iniciaEditor: values must not contain single quotes.
        argumentos = argumentos.Replace("'", ControlChars.Quote)
        Console.WriteLine(argumentos)

        Dim proc As New Process()
        With proc.StartInfo
            .FileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "netscript.exe")
            .RedirectStandardOutput = True
            .RedirectStandardError = True
            .RedirectStandardInput = True
            .WindowStyle = ProcessWindowStyle.Hidden
            .UseShellExecute = False
            .CreateNoWindow = False
            .Arguments = argumentos
            ' This later assignment wins, so no console window is created.
            .CreateNoWindow = True
        End With
        proc.Start()

        ' ReadToEnd returns once the process closes its output. Standard error is redirected but
        ' not returned.
        Return proc.StandardOutput.ReadToEnd
    End Function
    ''' <summary>
    ''' Same as netscript, but also passes ConnectionString and AppPath as the fourth and fifth
    ''' arguments. The AppPath parameter hides the field of the same name.
    ''' </summary>
    Function netscript2(vbscript As String, Referencias As String, parameter As String, ConnectionString As String, AppPath As String) As String


        Dim cp As GalviRenToolsV20
        cp = New GalviRenToolsV20

        If System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), vbscript)) Then
            vbscript = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), vbscript)
        End If

        Referencias = System.Text.RegularExpressions.Regex.Replace(Referencias, "(?i)\{app\}", Function(m) System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location))

        If Not System.IO.File.Exists(vbscript) Then
            Return "Error archivo de script no existe:" & vbscript
        End If


        Dim argumentos As String = "'" & vbscript & "' '" & Referencias & "' '" & parameter + "' '" + ConnectionString + "' '" + AppPath + "'"

        argumentos = argumentos.Replace("'", ControlChars.Quote)
        Console.WriteLine(argumentos)

        Dim proc As New Process()
        With proc.StartInfo
            .FileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "netscript.exe")
            .RedirectStandardOutput = True
            .RedirectStandardError = True
            .RedirectStandardInput = True
            .WindowStyle = ProcessWindowStyle.Hidden
            .UseShellExecute = False
            .CreateNoWindow = False
            .Arguments = argumentos
            .CreateNoWindow = True
        End With
        proc.Start()

        Return proc.StandardOutput.ReadToEnd
    End Function


    Public Sub MyName()
        MsgBox(Environment.MachineName)
    End Sub
End Class
