''' <summary>
''' Builds the text of a single SQLite INSERT or UPDATE statement from a table and a list of
''' field/value pairs collected beforehand. Callers register the table with AddTable (or let
''' CreateInsert/CreateUpdate add it) and the values with AddField, pick the statement kind, then
''' call CreateQuery, which dispatches to CreateInsertSpeed or CreateUpdateSpeed. Both generators
''' read only the first registered table and render each value by its runtime variant type, storing
''' the result in SQL as well as returning it. Reset empties the collections, Condition and SQL
''' between statements, but it leaves strState as it was.
''' </summary>
Public Class SQLiteBuilder
    Public strState As String 'Kind of Query SELECT/INSERT/UPDATE/DELETE
    ''' <summary>
    ''' Tables are keyed by name and the collection is created on first use, so it stays Nothing
    ''' until something is added.
    ''' </summary>
    Public TableCollection As Collection
    Public FieldsSigmaCollection As Collection
    Public FieldsCollection As Collection
    Public Condition As String
    ''' <summary>
    ''' Holds the last generated statement, including its trailing semicolon.
    ''' </summary>
    Public SQL
    Private DataBase As String
    Dim s As String
    Public ConnectionString As String

    Sub New()
    End Sub

    ''' <summary>
    ''' The table name is also the Collection key, so adding the same name twice makes
    ''' Collection.Add raise an error. Parent, relation and relation type are stored but not read by
    ''' either generator.
    ''' </summary>
    Public Sub AddTable(ByVal strTable As String, Optional ByVal strParent As String = "", Optional ByVal strRelation As String = "", Optional ByVal RelationType As String = "")
        Dim a As BTables

        If TableCollection Is Nothing Then
            TableCollection = New Collection
        End If

        a = New BTables
        a.Relation = strRelation
        a.TableName = strTable
        a.TableParent = strParent
        a.RelationType = RelationType

        TableCollection.Add(a, strTable)
    End Sub

    ''' <summary>
    ''' Fields are added without a key, so the order of calls fixes the column order and duplicates
    ''' are kept. When the value is omitted, the Integer 0 is stored and renders as 0.
    ''' </summary>
    Public Sub AddField(ByVal cField As String, Optional ByVal uValue As Object = 0)
        Dim a As BFields

        If FieldsCollection Is Nothing Then
            FieldsCollection = New Collection
        End If

        s = "'"

        a = New BFields
        a.FieldName = cField
        a.Value = uValue

        FieldsCollection.Add(a)
    End Sub

    ''' <summary>
    ''' The table is added only when no collection exists yet; if tables were already registered,
    ''' sTable is ignored and the first registered table is used.
    ''' </summary>
    Public Sub CreateInsert(ByVal sTable As String)
        strState = "INSERT"
        If TableCollection Is Nothing Then
            AddTable(sTable)
        End If
    End Sub

    ''' <summary>
    ''' Condicion is later appended verbatim after WHERE, so it must already be valid SQL.
    ''' </summary>
    Public Sub CreateUpdate(ByVal sTable As String, ByVal Condicion As String)
        strState = "UPDATE"
        Condition = Condicion
        If TableCollection Is Nothing Then
            AddTable(sTable)
        End If
    End Sub

    Public Function CreateQuery() As String
        ' A state that was never set or is blank counts as INSERT.
        If Len(Trim(strState)) = 0 Then
            strState = "INSERT"
        End If

        ' The Spanish aliases are accepted as well; any other state yields an empty string and
        ' generates nothing.
        Select Case strState
            Case "UPDATE", "ACTUALIZACION"
                Return CreateUpdateSpeed()
            Case "INSERT", "INSERCION"
                Return CreateInsertSpeed()
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Formats with the current culture's general format, then swaps that culture's decimal
    ''' separator for a dot so the SQL literal parses, e.g. 3.5 formats as "3,5" under a comma
    ''' culture and becomes "3.5".
    ''' </summary>
    Private Function FormatoDecimal(ByVal uValue As Double) As String
        Dim lcValor, lcResultado, lcCaracter As String
        Dim Lenght As Long
        Dim i As Long
        Dim DecimalSeparator As String

        lcValor = Format(uValue, "")
        Lenght = Len(lcValor)

        DecimalSeparator = SeparadorDecimal()

        lcCaracter = ""
        lcResultado = ""

        For i = 1 To Lenght
            lcCaracter = Mid(lcValor, i, 1)
            If lcCaracter = DecimalSeparator Then
                lcResultado = lcResultado & "."
            Else
                lcResultado = lcResultado & lcCaracter
            End If
        Next i

        Return lcResultado
    End Function

    ''' <summary>
    ''' Detects the separator by formatting 0.5: "0.5" gives ".", and anything else is assumed to
    ''' use ",".
    ''' </summary>
    Private Function SeparadorDecimal() As String
        Dim a As Double
        Dim b As String

        a = 0.5
        b = Format(a, "")
        If At(".", b) > 0 Then
            Return "."
        Else
            Return ","
        End If

    End Function

    ''' <summary>
    ''' Case-insensitive substring search returning the 1-based start position or 0, e.g. clAt("b",
    ''' "ABC") returns 2.
    ''' </summary>
    Private Function clAt(ByVal strSearch As String, ByVal strText As String) As Long
        Dim lnPos As Long
        Dim lcBuscar As String
        Dim lnLen As Object = Len(strSearch)

        clAt = 0
        strSearch = UCase(strSearch)
        strText = UCase(strText)

        For lnPos = 1 To Len(strText)
            lcBuscar = Mid(strText, lnPos, lnLen)
            If lcBuscar = strSearch Then
                clAt = lnPos
                Exit For
            Else
                clAt = 0
            End If
        Next lnPos
    End Function

    ''' <summary>
    ''' Compares one character at a time, so a search string longer than one character never matches
    ''' and the result is 0.
    ''' </summary>
    Private Function At(ByVal strSearch As String, ByVal strText As String) As Long
        Dim i As Long
        Dim Buscar As String

        At = 0
        For i = 1 To Len(strText)
            Buscar = Mid(strText, i, 1)
            If Buscar = strSearch Then
                At = i
                Exit For
            End If
        Next
        Return At
    End Function

    ''' <summary>
    ''' strState is not cleared, so the next CreateQuery keeps the previous statement kind.
    ''' </summary>
    Public Sub Reset()
        FieldsCollection = Nothing
        TableCollection = Nothing
        Condition = ""
        SQL = ""
    End Sub

    ''' <summary>
    ''' Appending the separator makes the last piece get stored too; pieces fill List from index 1
    ''' and index 0 stays empty. "a,b" gives List(1)="a", List(2)="b" and returns 2, while an empty
    ''' input returns 1 with List(1)="".
    ''' </summary>
    Private Function Separador(ByVal Separator As String, ByVal strSearch As String, ByRef List As String()) As Long
        Dim lenStr, Pos As Long
        Dim lcResult As String
        Dim NumItems As Long

        lenStr = 0
        Pos = 0
        lcResult = ""
        NumItems = 0

        strSearch = strSearch & Separator
        lenStr = Len(strSearch)
        NumItems = 0

        For Pos = 1 To lenStr
            If Mid(strSearch, Pos, 1) = Separator Then
                NumItems = NumItems + 1
                ReDim Preserve List(NumItems)
                List(NumItems) = lcResult
                lcResult = ""
            Else
                lcResult = lcResult & Mid(strSearch, Pos, 1)
            End If
        Next Pos

        Return NumItems

    End Function

    ''' <summary>
    ''' Parses with the current culture; any parse failure returns 0 instead of raising.
    ''' </summary>
    Private Function Val2(ByVal s As String) As Decimal
        Dim d As Decimal
        Try
            d = Decimal.Parse(s)
        Catch ex As Exception
            d = 0D
        End Try

        Return d
    End Function

    ''' <summary>
    ''' Needs at least one table and one field, since both collections are read without checks.
    ''' Table and field names are lowercased.
    ''' </summary>
    Private Function CreateInsertSpeed() As String
        Dim i As Long
        Dim Lenght1, Lenght2 As Long
        Dim FieldBField As BFields
        Dim TbField As BTables
        Dim Tipo
        Dim sb As New Text.StringBuilder

        sb.Append("INSERT INTO ")

        Lenght1 = TableCollection.Count
        ' Only the first table is used; any further tables are ignored.
        TbField = TableCollection(1)

        sb.Append(" ")
        sb.Append(LCase(TbField.TableName))
        sb.Append(" ")
        sb.Append(" (")
        'Aqui van los campos
        Lenght2 = FieldsCollection.Count

        For i = 1 To Lenght2
            FieldBField = FieldsCollection.Item(i)
            sb.Append(" ")
            sb.Append(LCase(FieldBField.FieldName))
            If i <> Lenght2 Then
                sb.Append(",")
            End If
        Next i
        sb.Append(") VALUES (")
        'Aqui van los valores

        For i = 1 To Lenght2
            FieldBField = FieldsCollection.Item(i)

            With FieldBField

                ' VarType of the boxed value chooses the literal form, so the type the caller
                ' passed to AddField decides quoting and formatting.
                Tipo = VarType(.Value)
                Select Case Tipo
                    Case vbEmpty, vbNull
                        sb.Append("Null")

                    Case vbInteger, vbLong, vbByte, VariantType.Short
                        sb.Append(.Value)
                    ' Floating and decimal values go through FormatoDecimal so a comma culture
                    ' cannot put a comma inside the value list.
                    Case vbSingle, vbDouble, vbCurrency, vbDecimal
                        sb.Append(FormatoDecimal(.Value))

                    ' Only the date part is written; any time of day is dropped.
                    Case vbDate
                        sb.Append("'")
                        sb.Append(Format(.Value, "yyyy-MM-dd"))
                        sb.Append("'")

                    Case vbString, VariantType.Char
                        sb.Append("'")
                        ' Embedded single quotes are doubled, e.g. O'Neil becomes 'O''Neil'.
                        sb.Append(Replace(.Value, "'", "''"))
                        sb.Append("'")

                    ' Booleans are stored as 1 or 0.
                    Case vbBoolean
                        If .Value = True Then
                            sb.Append(1)
                        Else
                            sb.Append(0)
                        End If
                    ' A Guid is written as its quoted string form; any other unrecognised type
                    ' becomes the empty literal ''.
                    Case Else
                        If TypeOf .Value Is Guid Then
                            sb.Append("'" & .Value.ToString() & "'")
                        Else
                            sb.Append("''")
                        End If

                End Select
            End With

            If i <> Lenght2 Then
                sb.Append(",")
            End If
        Next i
        sb.Append(")")
        SQL = sb.ToString & ";"

        Return SQL
    End Function

    ''' <summary>
    ''' Uses the same type-to-literal mapping as CreateInsertSpeed, but writes each field as "name =
    ''' value", with commas between the assignments.
    ''' </summary>
    Private Function CreateUpdateSpeed()
        Dim i As Long
        Dim Lenght2 As Long
        Dim FieldBField As BFields
        Dim TbField As BTables
        Dim Tipo
        Dim sb As New Text.StringBuilder


        sb.Append("UPDATE ")

        TbField = TableCollection(1)
        sb.Append(LCase(TbField.TableName))
        sb.Append(" SET ")

        Lenght2 = FieldsCollection.Count

        For i = 1 To Lenght2
            FieldBField = FieldsCollection.Item(i)

            With FieldBField
                Tipo = VarType(.Value)
                Select Case Tipo
                    Case vbEmpty, vbNull
                        sb.Append(" ")
                        sb.Append(LCase(.FieldName))
                        sb.Append(" = Null")
                    Case vbInteger, vbLong, vbByte, VariantType.Short
                        sb.Append(" ")
                        sb.Append(LCase(.FieldName))
                        sb.Append(" = " & .Value)
                    Case vbSingle, vbDouble, vbCurrency, vbDecimal
                        sb.Append(" ")
                        sb.Append(LCase(.FieldName))
                        sb.Append(" = " & FormatoDecimal(.Value))

                    Case vbDate
                        sb.Append(" ")
                        sb.Append(LCase(.FieldName) & " = '")
                        sb.Append(Format(.Value, "yyyy-MM-dd"))
                        sb.Append("'")
                    Case vbString, VariantType.Char
                        sb.Append(" ")
                        sb.Append(LCase(.FieldName))
                        sb.Append(" = '")
                        sb.Append(Replace(.Value, "'", "''"))
                        sb.Append("'")
                    Case vbBoolean
                        sb.Append(" ")
                        sb.Append(LCase(.FieldName))
                        If .Value = True Then
                            sb.Append(" = 1")
                        Else
                            sb.Append(" = 0")
                        End If
                    Case Else
                        If TypeOf .Value Is Guid Then
                            sb.Append(" ")
                            sb.Append(LCase(.FieldName))
                            sb.Append(" = '" & .Value.ToString() & "'")
                        Else
                            ' For an unrecognised non-Guid type, a message box is shown and no
                            ' assignment is written for that field.
                            MsgBox("Error de tipo desconocido")
                        End If
                End Select

            End With

            If i <> Lenght2 Then
                sb.Append(",")
            End If
        Next i

        ' Without a non-blank Condition, no WHERE clause is added and the UPDATE applies to every
        ' row of the table.
        If Len(Trim(Condition)) > 0 Then
            sb.Append(" WHERE " & Condition)
        End If
        SQL = sb.ToString & ";"

        Return SQL
    End Function
End Class

''' <summary>
''' Holds one column name and its value, typed as Object so the generators can choose the literal
''' form at build time.
''' </summary>
Public Class BFields
    Public TableName As String
    Public FieldName As String
    Public Value As Object
    Public AsFunction As Boolean

    Sub New()
        AsFunction = False
    End Sub
End Class

''' <summary>
''' Holds a table name together with the parent and relation descriptors recorded by AddTable.
''' </summary>
Public Class BTables
    Public TableName As String
    Public TableParent As String
    Public Relation As String
    Public RelationType As String
    Public Principal As Boolean

    Sub New()
    End Sub
End Class
