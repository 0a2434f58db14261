' Generates Visual Basic data-access class source from SQL Server table definitions, keeping
' per-column metadata in a SQLite table named iadb. The constructor connects both databases and
' creates the iadb and iaprocess tables. genCode wraps the classes from genClassForTableName in an
' Imports header and a solberix namespace. Each class is built in two stages: the table's columns
' are first synced into iadb, and then iadb is read back to emit properties plus insert, update
' and insertOrUpdate methods. Results travel as strings that start with "Ok." on success, and
' callers strip that prefix.
Imports System.Text
Imports System.Data

Public Class SQLIA

    Public ConnectionString As String = ""
    Public sqliteConnectionString As String = ""
    ''' <summary>
    ''' SQL Server helper, used here only to read the sys catalog for column lists.
    ''' </summary>
    Public sql As New SolbeTra.SQLServerToolsV20
    ''' <summary>
    ''' SQLite helper bound to the metadata store; the constructor uses it to create the iadb
    ''' tables.
    ''' </summary>
    Public sqlite As New SolbeTra.SQLiteTools
    Public AppPath As String

    Public Sub New(ConnectionString As String, sqliteConnectionString As String, AppPath As String)
        Me.ConnectionString = ConnectionString
        Me.sqliteConnectionString = sqliteConnectionString
        Me.sql.SetConnection(Me.ConnectionString)
        Me.sqlite.SetConnection(Me.sqliteConnectionString)
        Me.AppPath = AppPath
        ' Runs on every construction, so the CREATE statements are issued even when the tables
        ' already exist; their result strings are not checked.
        Me.createDatabaseForLongTables()
    End Sub

    Public Function genCode(tables() As String) As String

        Dim s As New StringBuilder
        Dim ti As String = Me.insertImports
        ' insertImports prefixes its text with "Ok.", so Substring(3) drops those three characters
        ' before the header is written.
        s.AppendLine(ti.Substring(3))
        s.AppendLine("NameSpace solberix")

        For Each t As String In tables
            Dim tc As String = genClassForTableName(t)
            ' A table whose generation returns an error string (for example, one with no identity
            ' field) is left out of the output without notice.
            If tc.StartsWith("Ok.") Then
                s.AppendLine(tc.Substring(3))
            End If
        Next

        s.AppendLine("End NameSpace")
        Return s.ToString

    End Function

    ''' <summary>
    ''' No return type is declared, so the result is typed Object; genCode reads it as a String.
    ''' </summary>
    Public Function insertImports()

        Dim s As New StringBuilder
        s.AppendLine("Imports System")
        s.AppendLine("Imports System.Data")
        s.AppendLine("Imports System.Data.SQLClient")
        s.AppendLine("")

        Return "Ok." & s.ToString

    End Function

    Public Function genClassForTableName(tableName As String) As String

        Dim q As String = ""
        tableName = tableName.Trim
        q &= "DECLARE @objectid AS INT;"
        ' The table name is inlined with single quotes doubled, so a name such as O'Hara stays one
        ' literal; the object_id found here filters the column query.
        q &= "SELECT @objectid = object_id FROM sys.tables WHERE name = '" & tableName.Replace("'", "''") & "';"
        ' Joining columns to systypes on xusertype adds the type name as field_type next to each
        ' column's max_length and is_identity.
        q &= "SELECT sys.systypes.name As 'field_type', sys.columns.* FROM sys.columns INNER JOIN sys.systypes ON "
        q &= "sys.columns.system_type_id = sys.systypes.xusertype WHERE object_id = @objectid"
        Dim t As DataTable = Me.sql.SQLTable(q, Me.ConnectionString)

        ' A separate SQLite helper, reset before each statement, handles the per-column inserts
        ' and updates below.
        Dim sqliteStorage As New SolbeTra.SQLiteTools
        sqliteStorage.SetConnection(Me.sqliteConnectionString)

        'crear los campos que no existan en iadb
        For Each r As DataRow In t.Rows

            ' The lookup key (table_name, field_name) matches the unique index built in
            ' createDatabaseForLongTables.
            Dim tt As DataTable = sqliteStorage.SQLTable("SELECT * FROM iadb WHERE table_name = '" & tableName.Replace("'", "''") & "' AND field_name = '" & r("name").ToString.Replace("'", "''") & "'")

            ' New columns get a metadata row with defaults: readable name equal to the column
            ' name, no default value, no description, and optional set to 0. Those defaults make
            ' the column a parameter of the generated methods.
            If tt.Rows.Count = 0 Then

                'el campo no existe en la tabla iadb
                sqliteStorage.Reset()
                sqliteStorage.CreateInsert("iadb")
                sqliteStorage.AddField("table_name", tableName)
                sqliteStorage.AddField("field_name", r("name"))

                Dim ft As String = ""
                'completar los que son longitud tipo nvarchar  y char
                If r("field_type") = "nvarchar" Then

                    'nvarchar(MAX)
                    If r("max_length") = -1 Then
                        ft = r("field_type") & "(MAX)"
                    Else
                        ' max_length counts bytes and nvarchar uses two per character, so 100
                        ' bytes becomes nvarchar(50); -1 marks MAX.
                        ft = r("field_type") & "(" & CInt(r("max_length") / 2) & ")"
                    End If

                ElseIf r("field_type") = "char" Then

                    If r("max_length") = -1 Then
                        ft = r("field_type") & "(MAX)"
                    Else
                        ' char stores one byte per character, so max_length is used as is.
                        ft = r("field_type") & "(" & r("max_length") & ")"
                    End If

                Else
                    ft = r("field_type")
                End If

                sqliteStorage.AddField("field_type", ft)
                sqliteStorage.AddField("user_readable", r("name"))
                sqliteStorage.AddField("is_identity", r("is_identity"))
                sqliteStorage.AddField("defaultvalue", "")
                sqliteStorage.AddField("usedefault", 0)
                sqliteStorage.AddField("description", "")
                sqliteStorage.AddField("optional", 0)

                Dim resp As String = sqliteStorage.Exec()

                If resp <> "Ok." Then
                    ' Stops at the first failed write and returns that helper message instead of a
                    ' class.
                    Return resp
                End If

            Else
                ' For rows that already exist, only field_type is rewritten, and only for nchar
                ' columns, so values edited in iadb such as optional, description and defaultvalue
                ' are kept.
                sqliteStorage.Reset()
                sqliteStorage.CreateUpdate("iadb", "table_name = '" & tableName.Replace("'", "''") & "' AND field_name = '" & r("name").ToString.Replace("'", "''") & "'")

                Dim ft As String = ""
                'completar los que son longitud tipo nvarchar  y char
                If r("field_type") = "nchar" Then

                    'nvarchar(MAX)
                    If r("max_length") = -1 Then
                        ft = r("field_type") & "(MAX)"
                    Else
                        ft = r("field_type") & "(" & CInt(r("max_length") / 2) & ")"
                    End If

                End If

                If Not String.IsNullOrEmpty(ft) Then

                    sqliteStorage.AddField("field_type", ft)
                    Dim resp As String = sqliteStorage.Exec()

                    If resp <> "Ok." Then
                        Return resp
                    End If

                End If
            End If

        Next

        Dim s As New StringBuilder

        ' Rows are ordered by field_name, so properties, parameters and argument lists all follow
        ' the same alphabetical order; insertOrUpdate relies on this to pass arguments
        ' positionally.
        Dim tablenfo As DataTable = sqliteStorage.SQLTable("SELECT * FROM iadb WHERE table_name = '" & tableName.Replace("'", "''") & "' ORDER BY field_name", Me.sqliteConnectionString)
        s.AppendLine(" Public Class " & tableName.Trim.ToLower)
        s.AppendLine("")

        Dim parameters As String = ""
        Dim listOfParameters As String = ""
        Dim readParameters As String = ""
        Dim balanceContacWithGlobal As String = ""

        Dim keyField As String = ""
        Dim hasKeyField As Boolean = False
        Dim autoIncrementField As String = ""
        Dim hasAutoIncrementField As Boolean = False
        Dim pkFieldIsNumber As Boolean = False

        For Each row As DataRow In tablenfo.Rows

            ' is_identity decides which column becomes the update and lookup key; if several rows
            ' have it set, the last one in name order wins.
            If row("is_identity") = 1 Then
                hasKeyField = True
                keyField = row("field_name").ToString

                ' Only int, float and smallint keys count as numeric; any other key type is quoted
                ' as a string in the generated SQL.
                If row("field_type").ToString.ToLower = "int" Then
                    pkFieldIsNumber = True
                ElseIf row("field_type").ToString.ToLower = "float" Then
                    pkFieldIsNumber = True
                ElseIf row("field_type").ToString.ToLower = "smallint" Then
                    pkFieldIsNumber = True
                End If

            End If

            ' Rows inserted above never set is_autoincrement, so it stays NULL until it is set in
            ' iadb by other means.
            If Not IsDBNull(row("is_autoincrement")) Then
                If row("is_autoincrement") = 1 Then
                    hasAutoIncrementField = True
                    autoIncrementField = row("field_name").ToString
                End If
            End If

            ' Only non-optional columns become method parameters and properties; optional columns
            ' can still be written through their stored default.
            If row("optional") = 0 Then

                If row("field_name") = "GUID" Then
                    Console.WriteLine("Es guid")
                End If

                listOfParameters &= row("field_name").ToString & ", "
                balanceContacWithGlobal &= "              Me." & row("field_name").ToString & " = " & row("field_name").ToString & vbCrLf

                ' Length-bearing types are matched by prefix, because field_type carries a size
                ' such as nvarchar(50); the other types are compared exactly.
                If row("field_type").ToString.ToLower.StartsWith("nvarchar") Then

                    parameters &= row("field_name").ToString & " As String, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As String" & vbCrLf
                ElseIf row("field_type").ToString.ToLower.StartsWith("char") Then

                    parameters &= row("field_name").ToString & " As String, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As String" & vbCrLf
                ElseIf row("field_type").ToString.ToLower.StartsWith("nchar") Then

                    parameters &= row("field_name").ToString & " As String, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As String" & vbCrLf
                ElseIf row("field_type").ToString.ToLower.StartsWith("varchar") Then

                    parameters &= row("field_name").ToString & " As String, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As String" & vbCrLf
                ElseIf row("field_type").ToString.ToLower = "int" Then

                    parameters &= row("field_name").ToString & " As Integer, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As Integer " & vbCrLf
                ElseIf row("field_type").ToString.ToLower = "float" Then

                    parameters &= row("field_name").ToString & " As Decimal, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As Decimal " & vbCrLf
                ElseIf row("field_type").ToString.ToLower = "smallint" Then

                    parameters &= row("field_name").ToString & " As Integer, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As Integer " & vbCrLf
                ElseIf row("field_type").ToString.ToLower = "datetime" Then

                    parameters &= row("field_name").ToString & " As Date, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As Date " & vbCrLf
                Else

                    ' Any unmapped type, such as bit or uniqueidentifier, becomes Object.
                    parameters &= row("field_name").ToString & " As Object, "
                    readParameters &= "       Public Property " & row("field_name").ToString & " As Object " & vbCrLf
                End If

            End If

        Next

        'COMPLETANDO LA CLASE
        s.AppendLine("       '''Public variables")
        s.AppendLine("       Public sql As New SolbeTra.SQLServerToolsV20")
        s.AppendLine("")
        s.AppendLine("       '''Properties")
        s.AppendLine(readParameters)
        s.AppendLine("")

        ' Each parameter entry ends with ", ", so this removes the trailing space and the
        ' Substring at 283 removes the comma: "A As String, " becomes "A As String".
        parameters = parameters.Substring(0, parameters.Length - 1)
        listOfParameters = listOfParameters.Substring(0, listOfParameters.Length - 2)
        readParameters = readParameters.Substring(0, listOfParameters.Length - 2)
        ' Returning here yields a string without the "Ok." prefix, which genCode skips.
        If Not hasKeyField Then Return "Error: La tabla " & tableName & " no tiene campo identidad"

        Dim commentsForParameters As String = ""
        Dim addFildsForParameters As String = ""

        For Each row As DataRow In tablenfo.Rows
            If row("optional") = 0 Then

                ' The auto-increment column is left out of the field list because the database
                ' assigns its value.
                If row("field_name") <> autoIncrementField Then

                    ' Names are lowercased in the emitted code; Visual Basic ignores case, so they
                    ' still bind to the parameters.
                    addFildsForParameters &= "              sql.AddField( """ & row("field_name").ToString.ToLower & """, " & row("field_name").ToString.ToLower & ")" & vbCrLf
                    commentsForParameters &= "       ''' <param name=""" & row("field_name").ToString.ToLower & """ >" & row("description") & "</param>" & vbCrLf

                End If

            Else

                'tienen un valor por defecto
                If row("field_name") <> autoIncrementField Then
                    If row("usedefault") = 1 Then

                        ' defaultvalue is pasted in as source text, not quoted, so it must be a
                        ' valid expression, such as 0 or a quoted literal, in the generated class.
                        addFildsForParameters &= "              sql.AddField( """ & row("field_name") & """, " & row("defaultvalue") & ")" & vbCrLf

                    End If
                End If

            End If
        Next

        If commentsForParameters.Length > 0 Then
            ' Removes the final vbCrLf (two characters) because AppendLine adds its own line
            ' break.
            commentsForParameters = commentsForParameters.Substring(0, commentsForParameters.Length - 2)
        End If

        If parameters.Length > 0 Then
            parameters = parameters.Substring(0, parameters.Length - 1)
        End If

        'inserccion
        s.AppendLine("       ''' <summary>")
        s.AppendLine("       ''' Constructor")
        s.AppendLine("       ''' <param name=""ConnectionString"" >Conexion from sqlite for capacity on create new databases</param>")
        s.AppendLine("       ''' </summary>")
        s.AppendLine("       Public Sub New( ConnectionString As String )")
        s.AppendLine("              sql.SetConnection( ConnectionString )")
        s.AppendLine("       End Sub")
        s.AppendLine("")

        s.AppendLine("       ''' <summary>")
        s.AppendLine("       ''' Insert a new record to table: " + tableName)
        s.AppendLine(commentsForParameters)
        s.AppendLine("       ''' </summary>")
        s.AppendLine("       Public Function insert( " + parameters + " ) As String")
        ' Copies each parameter into the property of the same name, so the object holds the last
        ' values written.
        s.AppendLine(balanceContacWithGlobal)
        s.AppendLine("              sql.Reset")
        s.AppendLine("              sql.CreateInsert(""" & tableName & """)")
        s.AppendLine(addFildsForParameters)

        'Si tiene campo autoincrement
        If hasAutoIncrementField Then

            s.AppendLine("              sql.CreateQuery()")
            ' The generated code expects SQLExec_id to return "Ok." followed by the new id; for
            ' example, "Ok.42" stores 42 in the auto-increment property.
            s.AppendLine("              Dim s As String = sql.SQLExec_id(sql.SQL)")
            s.AppendLine("              ")
            s.AppendLine("              If s.SubString(0,3) = ""Ok."" Then")
            s.AppendLine("                 Me." & autoIncrementField & " = Convert.ToInt32( s.SubString(3) )")
            s.AppendLine("              End If")
            s.AppendLine("              ")
            s.AppendLine("              Return s")

        Else
            s.AppendLine("              Dim s As String = sql.Exec()")
            s.AppendLine("              Return s")
        End If

        s.AppendLine("")
        s.AppendLine("       End Function")
        s.AppendLine("")

        'UPDATE
        s.AppendLine("       ''' <summary>")
        s.AppendLine("       ''' Insert a new record to table: " + tableName)
        s.AppendLine(commentsForParameters)
        s.AppendLine("       ''' </summary>")
        s.AppendLine("       Public Function update( " + parameters + " ) As String")
        s.AppendLine(balanceContacWithGlobal)
        s.AppendLine("              sql.Reset")

        If pkFieldIsNumber Then
            ' Numeric keys go into the WHERE clause unquoted; the other branch emits code that
            ' converts the key to a string and doubles its apostrophes, so O'Neil becomes
            ' 'O''Neil'.
            s.AppendLine("              sql.CreateUpdate(""" & tableName & """, """ & keyField & " = "" & " & keyField & ")")
        Else
            s.AppendLine("              sql.CreateUpdate(""" & tableName & """, """ & keyField & " = '"" & (" & keyField & " & """").Replace(""'"", ""''"") & ""'"")")
        End If

        s.AppendLine(addFildsForParameters)
        s.AppendLine("              Dim s As String = sql.Exec()")
        s.AppendLine("              Return s")

        s.AppendLine("")
        s.AppendLine("       End Function")
        s.AppendLine("")

        'insertOrUpdate
        s.AppendLine("       ''' <summary>")
        s.AppendLine("       ''' Insert a new record to table: " + tableName)
        s.AppendLine(commentsForParameters)
        s.AppendLine("       ''' </summary>")
        s.AppendLine("       Public Function insertOrUpdate( " + parameters + " ) As String")
        s.AppendLine(balanceContacWithGlobal)
        s.AppendLine("           sql.Reset")
        s.AppendLine("")

        Dim sqlSearchString As String = ""
        Dim sqlSearchString2 As String = ""

        If hasAutoIncrementField Then

            ' The numeric form already holds its opening quote and ends with a concatenated
            ' variable; the string form is wrapped in quotes at 380.
            sqlSearchString = """SELECT " & keyField & "," & autoIncrementField & " FROM " & tableName & " WHERE " & keyField & " = "" & " & keyField
            sqlSearchString2 = "SELECT " & keyField & "," & autoIncrementField & " FROM " & tableName & " WHERE " & keyField & " = '"" & (" & keyField & " & """").Replace(""'"", ""''"") & ""'"""
        Else

            sqlSearchString = """SELECT " & keyField & " FROM " & tableName & " WHERE " & keyField & " = "" & " & keyField
            sqlSearchString2 = "SELECT " & keyField & " FROM " & tableName & " WHERE " & keyField & " = '"" & (" & keyField & " & """").Replace(""'"", ""''"") & ""'"""

        End If

        If pkFieldIsNumber Then

            s.AppendLine("          Dim t As DataTable = sql.SQLTable( " & sqlSearchString & ", sql.ConnectionString )")

        Else

            s.AppendLine("          Dim t As DataTable = sql.SQLTable( """ & sqlSearchString2 & """, sql.ConnectionString )")

        End If

        s.AppendLine("")
        s.AppendLine("          If t.Rows.Count = 0 Then")
        ' The insert call is emitted before the regex below runs, so it still passes the caller's
        ' own auto-increment argument.
        s.AppendLine("             Return Me.insert( " & listOfParameters & " )")
        s.AppendLine("          Else")

        If hasAutoIncrementField Then
            ' The word-boundary regex swaps only the whole auto-increment name for the stored
            ' value: with Id as that field, "Code, Id, Name" becomes "Code, t.Rows(0)("Id"),
            ' Name", so an update keeps the existing id.
            listOfParameters = RegularExpressions.Regex.Replace(listOfParameters, "\b" & autoIncrementField & "\b", "t.Rows(0)(""" & autoIncrementField & """)")
        End If

        s.AppendLine("             Return Me.update( " & listOfParameters & " )")
        s.AppendLine("          End If")
        s.AppendLine("")
        s.AppendLine("       End Function")
        s.AppendLine("")

        s.AppendLine(" End Class")

        Return "Ok." & s.ToString
    End Function


    Public Sub createDatabaseForLongTables()
        Dim r As String = ""
        Dim sqliteStorage As String = ""

        'crear base de datos para campos identity
        r = sqlite.SQLExec("CREATE TABLE iadb ( table_name, field_name, primarykey, field_type, user_readable, is_identity, is_autoincrement, defaultvalue, optional, usedefault , description, validationcode )")
        r = sqlite.SQLExec("CREATE UNIQUE INDEX iadb_table_name_field_name ON iadb (table_name, field_name)")

        'ProcessTables
        r = sqlite.SQLExec("CREATE TABLE iaprocess ( process, tables )")
        r = sqlite.SQLExec("CREATE UNIQUE INDEX iadb_iaprocess_process ON iaprocess (process)")

    End Sub


End Class
