Imports CFDI33
Imports Cassandra
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Queue
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.Text
Imports System.Net
Imports System.Security.Cryptography
Imports System.Globalization
Imports System.Management

''' <summary>
''' Connects to a Cassandra cluster through the DataStax driver and builds CQL INSERT and UPDATE
''' text from field and table descriptors collected beforehand. startConnection checks a fixed key,
''' resolves each comma-separated host and opens a Cluster and Session. restartConnection rebuilds
''' the same connection from the stored server string. Callers name a table with CreateInsert,
''' CreateUpdate or AddTable and add values with AddField; CreateQuery then picks a builder by
''' strState and keeps the text in SQL, which Execute or ExecuteRows can run on the shared session.
''' Reset clears fields, tables, condition and SQL between statements, but it leaves strState and
''' the connection untouched.
''' </summary>
Public Class webmi
    ''' <summary>
    ''' Replaced by a new builder on every connect or restart, so settings from an earlier attempt
    ''' do not carry over.
    ''' </summary>
    Dim b As Builder
    Public session As ISession
    Public cl As Cluster
    ''' <summary>
    ''' A VB Collection, read from index 1 and keyed by table name, so adding the same name twice
    ''' raises an error.
    ''' </summary>
    Public TableCollection As Collection
    Public FieldsCollection As Collection
    ''' <summary>
    ''' Chooses the builder in CreateQuery: "INSERT"/"INSERCION" or "UPDATE"/"ACTUALIZACION".
    ''' </summary>
    Public strState As String
    ''' <summary>
    ''' Appended verbatim after WHERE by the UPDATE builder.
    ''' </summary>
    Public Condition As String
    ''' <summary>
    ''' Holds the last statement built, with its trailing semicolon.
    ''' </summary>
    Public SQL
    Public Rows As RowSet
    ''' <summary>
    ''' Kept so restartConnection can rebuild contact points without being given the host list
    ''' again.
    ''' </summary>
    Public server As String
    Dim s As String

    ''' <summary>
    ''' Returns "Ok." or an error string instead of throwing; any exception is caught and returned
    ''' as text.
    ''' </summary>
    Public Function startConnection(StringKey As String, server As String) As String
        Try
            If StringKey <> "YOUR_ACCESS_KEY" Then
                Return "Error: Access not authorized"
            Else
                If String.IsNullOrEmpty(server) Then
                    Return "Error: Not servers found, please call to support"
                End If
                Me.server = server
                b = New Builder()
                ' The format is "host[:port],host[:port]". For example, "db1:9042,db2" adds db1's
                ' first address with port 9042 and db2's first address with the driver's default
                ' port.
                Dim serversSplit As String() = server.Split(",")
                For Each serverItem As String In serversSplit
                    Dim serverLine As String() = serverItem.Split(":")
                    Dim ips() As System.Net.IPAddress
                    ' A DNS exception only skips that host, and the loop goes on with the rest.
                    Try
                        ips = System.Net.Dns.GetHostAddresses(serverLine(0).Trim())
                    Catch ex As Exception
                        Console.WriteLine("Error dns:" + ex.Message)
                        Continue For
                    End Try
                    ' A host that resolves to zero addresses stops the whole connect, unlike a DNS
                    ' exception.
                    If ips.Count = 0 Then
                        Return "Error: Can´t resolve domain name: " + serverLine(0)
                    Else
                        If serverLine.Count = 1 Then
                            ' Only the first resolved address of each host is used.
                            b.AddContactPoint(ips(0))
                        Else
                            ' The rebuilt "ip:port" text goes through CreateIPEndPoint, which
                            ' takes the last colon segment as the port, so IPv6 address text still
                            ' parses.
                            b.AddContactPoint(CreateIPEndPoint(ips(0).ToString() + ":" + serverLine(1)))
                        End If
                    End If
                Next
                b.WithCredentials("cassandra", "YOUR_PASSWORD")
                b.SocketOptions.SetKeepAlive(True)
                ' Shuts down any earlier cluster and session before the replacement is built, so
                ' the old ones are not left running.
                If cl IsNot Nothing Then closeConnection()
                cl = b.Build()
                ' This session is the one Execute and ExecuteRows use.
                session = cl.Connect()
                Return "Ok."
            End If
        Catch ex As Exception
            Return "Error startConnection: " + ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Reconnects from the stored server list without the key check; errors are reported with the
    ''' same "Error startConnection" prefix.
    ''' </summary>
    Public Function restartConnection() As String
        Try
            If String.IsNullOrEmpty(Me.server) Then
                Return "Error: Not servers found, please call to support"
            End If
            b = New Builder()
            ' Unlike startConnection, turns off the driver's row set buffering.
            b.WithoutRowSetBuffering()
            Dim serversSplit As String() = server.Split(",")
            For Each serverItem As String In serversSplit
                Dim serverLine As String() = serverItem.Split(":")
                Dim ips() As System.Net.IPAddress
                Try
                    ips = System.Net.Dns.GetHostAddresses(serverLine(0).Trim())
                Catch ex As Exception
                    Console.WriteLine("Error dns:" + ex.Message)
                    Continue For
                End Try

                If ips.Count = 0 Then
                    Return "Error: Can´t resolve domain name: " + serverLine(0)
                Else
                    If serverLine.Count = 1 Then
                        b.AddContactPoint(ips(0))
                    Else
                        b.AddContactPoint(CreateIPEndPoint(ips(0).ToString() + ":" + serverLine(1)))
                    End If
                End If
            Next
            b.WithCredentials("cassandra", "YOUR_PASSWORD")
            b.SocketOptions.SetKeepAlive(True)
            If cl IsNot Nothing Then closeConnection()
            cl = b.Build()
            session = cl.Connect()
            Return "Ok."
        Catch ex As Exception
            Return "Error startConnection: " + ex.ToString()
        End Try
    End Function

    Public Shared Function CreateIPEndPoint(ByVal endPoint As String) As System.Net.IPEndPoint
        Dim ep() As String = endPoint.Split(":")
        If ep.Length < 2 Then
            Throw New FormatException("Invalid endpoint format")
        End If
        Dim ip As System.Net.IPAddress
        If ep.Length > 2 Then
            If Not System.Net.IPAddress.TryParse(String.Join(":", ep, 0, ep.Length - 1), ip) Then
                Throw New FormatException("Invalid ip-adress")
            End If
        Else
            If Not System.Net.IPAddress.TryParse(ep(0), ip) Then
                Throw New FormatException("Invalid ip-adress")
            End If
        End If
        Dim port As Integer
        ' NumberStyles.None rejects signs, spaces and decimals. A value above 65535 passes here
        ' but then fails in the IPEndPoint constructor.
        If Not Integer.TryParse(ep(ep.Length - 1), NumberStyles.None, NumberFormatInfo.CurrentInfo, port) Then
            Throw New FormatException("Invalid port")
        End If
        Return New System.Net.IPEndPoint(ip, port)
    End Function

    ''' <summary>
    ''' Needs both cl and session to be set. A -1 timeout is Timeout.Infinite, so the call waits for
    ''' shutdown without a limit.
    ''' </summary>
    Public Sub closeConnection()
        cl.Shutdown(-1)
        cl.Dispose()
        cl = Nothing
        session.Dispose()
        session = Nothing
    End Sub

    ''' <summary>
    ''' Unlike Execute, exceptions reach the caller here, and the RowSet is returned directly rather
    ''' than kept in Rows.
    ''' </summary>
    Public Function ExecuteRows(cql As String) As RowSet
        Return session.Execute(cql)
    End Function

    ''' <summary>
    ''' Stores the result in Rows and reports success or failure as text.
    ''' </summary>
    Public Function Execute(cql As String) As String
        Try
            Rows = session.Execute(cql)
            Return "Ok."
        Catch ex As Exception
            Console.WriteLine("Error execute: " + ex.ToString())
            Return "Error: " + ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' The builders read only the first table in the collection. Parent, relation and relation type
    ''' are stored, but the shown builders do not read them.
    ''' </summary>
    Public Sub AddTable(strTable As String, Optional strParent As String = "", Optional strRelation As String = "",
                        Optional RelationType As String = "")
        If TableCollection Is Nothing Then
            TableCollection = New Collection
        End If
        Dim stTable As New BTables
        stTable.Relation = strRelation
        stTable.TableName = strTable
        stTable.TableParent = strParent
        stTable.RelationType = RelationType
        TableCollection.Add(stTable, strTable)
    End Sub

    ''' <summary>
    ''' A non-string argument such as an Integer binds to this overload by widening to Object. The
    ''' default 0 is an Integer, so it is written as the number 0.
    ''' </summary>
    Public Sub AddField(cField As String, Optional uValue As Object = 0)
        If FieldsCollection Is Nothing Then
            FieldsCollection = New Collection
        End If
        s = "'"
        Dim stField As New BFields
        stField.FieldName = cField
        stField.Value = uValue
        ' Fields keep the order they were added, and that order becomes the column and value
        ' order.
        FieldsCollection.Add(stField)
    End Sub

    ''' <summary>
    ''' String values bind here. isFunction marks text that is written without quotes, such as a CQL
    ''' function call.
    ''' </summary>
    Public Sub AddField(cField As String, Optional uValue As String = "", Optional isFunction As Boolean = False)
        If FieldsCollection Is Nothing Then
            FieldsCollection = New Collection
        End If
        s = "'"
        Dim stField As New BFields
        stField.FieldName = cField
        stField.Value = uValue
        stField.AsFunction = isFunction
        FieldsCollection.Add(stField)
    End Sub

    ''' <summary>
    ''' The table name is used only when no table has been added yet; otherwise the existing first
    ''' table wins.
    ''' </summary>
    Public Sub CreateInsert(sTable As String)
        strState = "INSERT"
        If TableCollection Is Nothing Then
            AddTable(sTable, "", "", "")
        End If
    End Sub

    ''' <summary>
    ''' The condition is stored for CreateUpdateSpeed. As with inserts, the table name is ignored if
    ''' a table already exists.
    ''' </summary>
    Public Sub CreateUpdate(sTable As String, Condicion As String)
        strState = "UPDATE"
        Condition = Condicion
        If TableCollection Is Nothing Then
            AddTable(sTable, "", "", "")
        End If
    End Sub

    Public Function CreateQuery() As String
        ' Len(Trim(...)) is 0 for both Nothing and blank, so either defaults to INSERT. An
        ' unrecognized state returns "".
        If Len(Trim(strState)) = 0 Then
            strState = "INSERT"
        End If
        Select Case strState
            Case "UPDATE", "ACTUALIZACION"
                Return CreateUpdateSpeed()
            Case "INSERT", "INSERCION"
                Return CreateInsertSpeed()
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Swaps the culture's decimal separator for "." so CQL always gets a dot. Under a comma
    ''' culture, 3.25 formats as "3,25" and comes back as "3.25".
    ''' </summary>
    Private Function FormatoDecimal(uValue As Double) As String
        Dim tvalor As String
        Dim lLen As Long
        Dim l As Long
        Dim [cChar] As String
        Dim cDecimal As String
        Dim cTemp As String
        tvalor = Format(uValue, "")
        lLen = Len(tvalor)
        [cChar] = ""
        cDecimal = SeparadorDecimal()
        cTemp = ""
        For l = 1 To lLen
            [cChar] = Mid(tvalor, l, 1)
            If [cChar] = cDecimal Then
                cTemp = cTemp + "."
            Else
                cTemp = cTemp + [cChar]
            End If
        Next
        Return cTemp
    End Function

    ''' <summary>
    ''' Finds the separator by formatting 0.5. "0.5" gives "."; any other result is assumed to use
    ''' ",".
    ''' </summary>
    Private Function SeparadorDecimal() As String
        Dim Tnumero As Double
        Tnumero = 0.5
        Dim Tvalor As String
        Tvalor = Format(Tnumero, "")
        If At(".", Tvalor) > 0 Then
            Return "."
        Else
            Return ","
        End If
    End Function

    ''' <summary>
    ''' Finds a case-insensitive, 1-based substring position, or 0 if not found. clAt("ab", "xAbc")
    ''' returns 2, because Mid near the end returns shorter text instead of failing.
    ''' </summary>
    Private Function clAt(strSearch As String, strText As String) As Long
        Dim l As Long
        Dim lTot As Long
        Dim [cChar] As String
        Dim lLen As Object
        Dim lSearch As Long
        Dim lText As Long
        Dim lLenSearch As Long
        Dim lLenText As Long
        lSearch = 0
        l = 0
        lTot = 0
        lLenSearch = 0
        lLenText = 0
        [cChar] = ""
        lLen = Len(strSearch)
        strSearch = UCase(strSearch)
        strText = UCase(strText)
        lLenText = Len(strText)
        For l = 1 To lLenText
            [cChar] = Mid(strText, l, lLen)
            If [cChar] = strSearch Then
                lTot = l
                Exit For
            Else
                lTot = 0
            End If
        Next
        Return lTot
    End Function

    ''' <summary>
    ''' Finds a case-sensitive, 1-based position of a single character, or 0 if absent. A search
    ''' text longer than one character can never match.
    ''' </summary>
    Private Function At(strSearch As String, strText As String) As Long
        Dim l As Long
        Dim lTot As Long
        Dim [cChar] As String
        Dim lLenText As Long
        lLenText = 0
        l = 0
        lTot = 0
        [cChar] = ""
        lLenText = Len(strText)
        For l = 1 To lLenText
            [cChar] = Mid(strText, l, 1)
            If [cChar] = strSearch Then
                lTot = l
                Exit For
            End If
        Next
        Return lTot
    End Function

    ''' <summary>
    ''' Does not clear strState, so the next CreateQuery builds the same kind of statement unless it
    ''' is changed.
    ''' </summary>
    Public Sub Reset()
        FieldsCollection = Nothing
        TableCollection = Nothing
        Condition = ""
        SQL = ""
    End Sub

    ''' <summary>
    ''' Splits on a one-character separator into List from index 1, leaving index 0 empty, and
    ''' returns the count. "a,b" gives List(1)="a", List(2)="b" and returns 2. The separator added
    ''' at the end flushes the last word, so "a," yields 2 entries and "" yields 1.
    ''' </summary>
    Private Function Separador(Separator As String, strSearch As String, ByRef List() As String) As Long
        Dim lSwapCant As Long
        Dim l As Long
        Dim cPalabra As String
        cPalabra = ""
        Dim stSeparator As String
        stSeparator = Separator
        strSearch = strSearch + stSeparator
        Dim lLenStrSearch As Long
        lLenStrSearch = Len(strSearch)
        lSwapCant = 0
        For l = 1 To lLenStrSearch
            If (Mid(strSearch, l, 1) = Separator) Then
                lSwapCant = lSwapCant + 1
                ReDim Preserve List(lSwapCant)
                List(lSwapCant) = cPalabra
                cPalabra = ""
            Else
                cPalabra = cPalabra + Mid(strSearch, l, 1)
            End If
        Next
        Return lSwapCant
    End Function

    ''' <summary>
    ''' Parses with the current culture, and any failure, including Nothing, gives 0.
    ''' </summary>
    Private Function Val2(s As String) As Decimal
        Try
            Return Decimal.Parse(s)
        Catch Ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Needs TableCollection and FieldsCollection to be set. Fields id=5, name="O'Neil", ok=True on
    ''' table "Users" give "INSERT INTO  users  ( id, name, ok) VALUES (5,'O''Neil',true);".
    ''' </summary>
    Private Function CreateInsertSpeed() As String
        Dim i As Long
        Dim lFieldsCount As Long
        Dim lTableCount As Long
        Dim stField As BFields
        Dim stTable As BTables
        Dim tipoVariable As Object
        Dim strInsert As StringBuilder
        strInsert = New StringBuilder
        strInsert.Append("INSERT INTO ")
        lTableCount = TableCollection.Count()
        stTable = CType(TableCollection(1), BTables)
        strInsert.Append(" ")
        strInsert.Append(LCase(stTable.TableName))
        strInsert.Append(" ")
        strInsert.Append(" (")
        lFieldsCount = FieldsCollection.Count()
        For i = 1 To lFieldsCount
            stField = CType(FieldsCollection(i), BFields)
            strInsert.Append(" ")
            strInsert.Append(LCase(stField.FieldName))
            If Not i = lFieldsCount Then
                strInsert.Append(",")
            End If
        Next
        strInsert.Append(") VALUES (")
        For i = 1 To lFieldsCount
            stField = CType(FieldsCollection(i), BFields)
            With stField
                ' The value's runtime VarType decides how it is written as a CQL literal.
                tipoVariable = VarType(.Value)
                Select Case tipoVariable
                    Case VariantType.Empty, VariantType.Null
                        strInsert.Append("Null")
                    Case VariantType.Integer, VariantType.Long, VariantType.Byte, VariantType.Short
                        strInsert.Append(.Value)
                    Case VariantType.Single, VariantType.Double, VariantType.Currency, VariantType.Decimal
                        strInsert.Append(FormatoDecimal(.Value))
                    ' Only the date part is written; any time of day is dropped.
                    Case VariantType.Date
                        strInsert.Append("'")
                        strInsert.Append(Format(.Value, "yyyy-MM-dd"))
                        strInsert.Append("'")
                    Case VariantType.String
                        ' Function text is written without quotes, though single quotes inside it
                        ' are still doubled.
                        If .AsFunction Then
                            strInsert.Append("")
                            strInsert.Append(Replace((.Value), "'", "''"))
                            strInsert.Append("")
                        Else
                            strInsert.Append("'")
                            strInsert.Append(Replace((.Value), "'", "''"))
                            strInsert.Append("'")
                        End If
                    Case VariantType.Boolean
                        If .Value = True Then
                            strInsert.Append("true")
                        Else
                            strInsert.Append("false")
                        End If
                    ' Any other type, such as an object, is written as an empty string literal,
                    ' whereas the UPDATE builder throws for it.
                    Case Else
                        strInsert.Append("''")
                End Select
            End With
            If Not i = lFieldsCount Then
                strInsert.Append(",")
            End If
        Next
        strInsert.Append(")")
        SQL = strInsert.ToString + ";"
        Return SQL
    End Function


    ''' <summary>
    ''' Uses the same type mapping as the insert builder, but emits "column = value" pairs. The
    ''' local named VarType hides the function, so Information.VarType is called by its full name.
    ''' </summary>
    Private Function CreateUpdateSpeed()
        Dim i As Long
        Dim lFieldsCount As Long
        Dim stTable As BTables
        Dim stField As BFields
        Dim VarType As Object
        Dim strUpdate As StringBuilder
        strUpdate = New StringBuilder
        strUpdate.Append("UPDATE ")
        stTable = CType(TableCollection(1), BTables)
        strUpdate.Append(LCase(stTable.TableName))
        strUpdate.Append(" SET ")
        lFieldsCount = FieldsCollection.Count()
        For i = 1 To lFieldsCount
            stField = CType(FieldsCollection(i), BFields)
            With stField
                VarType = Information.VarType(.Value)
                Select Case VarType
                    Case VariantType.Empty, VariantType.Null
                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        strUpdate.Append(" = Null")
                    Case VariantType.Integer, VariantType.Long, VariantType.Byte, VariantType.Short
                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        strUpdate.Append(" = " & .Value)
                    Case VariantType.Single, VariantType.Double, VariantType.Currency, VariantType.Decimal
                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        strUpdate.Append(" = " + FormatoDecimal(.Value))
                    Case VariantType.Date
                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName) + " = '")
                        strUpdate.Append(Format(.Value, "yyyy-MM-dd"))
                        strUpdate.Append("'")
                    Case VariantType.String
                        If .AsFunction Then
                            strUpdate.Append(" ")
                            strUpdate.Append(LCase(.FieldName))
                            strUpdate.Append(" = ")
                            strUpdate.Append(Replace(.Value, "'", "''"))
                            strUpdate.Append("")
                        Else
                            strUpdate.Append(" ")
                            strUpdate.Append(LCase(.FieldName))
                            strUpdate.Append(" = '")
                            strUpdate.Append(Replace(.Value, "'", "''"))
                            strUpdate.Append("'")
                        End If
                    Case VariantType.Boolean
                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        If .Value = True Then
                            strUpdate.Append(" = true")
                        Else
                            strUpdate.Append(" = false")
                        End If
                    Case Else
                        ' Stops the build for types with no CQL mapping instead of writing a
                        ' placeholder.
                        Throw New InvalidOperationException("Error de tipo desconocido")

                End Select
            End With
            If Not i = lFieldsCount Then
                strUpdate.Append(",")
            End If
        Next
        ' A blank or whitespace-only Condition adds no WHERE clause, so the statement has none.
        If Len(Trim(Condition)) > 0 Then
            strUpdate.Append(" WHERE " + Condition)
        End If
        SQL = strUpdate.ToString + ";"
        Return SQL
    End Function
End Class
