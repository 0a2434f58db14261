Imports System.Text

''' <summary>
''' Gathers one target table and an ordered list of field/value pairs, then renders them as a single
''' INSERT or UPDATE statement. The usual order is CreateInsert or CreateUpdate (or AddTable), then
''' AddField for each column, then CreateQuery. Reset clears the collections between statements.
''' </summary>
Public Class SQLBuilder
    ''' <summary>
    ''' Chooses the statement kind in CreateQuery; a blank value is treated as INSERT.
    ''' </summary>
    Public strState As String
    ''' <summary>
    ''' Keyed by table name, so adding the same name twice makes Collection.Add raise an error. Only
    ''' item 1 is read when the SQL is built.
    ''' </summary>
    Public TableCollection As Collection
    Public FieldsSigmaCollection As Collection
    ''' <summary>
    ''' Kept in insertion order with 1-based indexes and no key, so a repeated field name is written
    ''' twice.
    ''' </summary>
    Public FieldsCollection As Collection
    ''' <summary>
    ''' Appended after WHERE exactly as given; CreateUpdateSpeed does not quote or escape it.
    ''' </summary>
    Public Condition As String
    ''' <summary>
    ''' Holds the last generated statement, including its trailing semicolon; Reset sets it to an
    ''' empty string.
    ''' </summary>
    Public SQL As Object
    Private DataBase As String
    Private s As String ' Prepare for substrings   

    Public ConnectionString As String

    ''' <summary>
    ''' Creates the collection on first use and stores the parent, relation and relation type beside
    ''' the name.
    ''' </summary>
    Public Sub AddTable(ByVal strTable As String, Optional strParent As String = "", Optional strRelation As String = "", Optional RelationType As String = "")
        If TableCollection Is Nothing Then TableCollection = New Collection
        Dim BTable As BTables = New BTables
        BTable.Relation = strRelation
        BTable.TableName = strTable
        BTable.TableParent = strParent
        BTable.RelationType = RelationType
        TableCollection.Add(BTable, strTable)
    End Sub

    ''' <summary>
    ''' When uValue is omitted it defaults to the Integer 0, so the column is rendered as 0, not
    ''' Null.
    ''' </summary>
    Public Sub AddField(cField As String, Optional uValue As Object = 0)
        If FieldsCollection Is Nothing Then FieldsCollection = New Collection
        s = "'"

        Dim BField As BFields = New BFields
        BField.FieldName = cField
        BField.Value = uValue

        FieldsCollection.Add(BField)

    End Sub

    ''' <summary>
    ''' The table is added only when no collection exists yet, so a table added earlier through
    ''' AddTable takes precedence over sTable.
    ''' </summary>
    Public Sub CreateInsert(sTable As String)
        'inicializando etiquetas
        strState = "INSERT"

        If TableCollection Is Nothing Then AddTable(sTable)
    End Sub

    ''' <summary>
    ''' Condicion becomes the WHERE text; as with CreateInsert, sTable is ignored if a table was
    ''' already added.
    ''' </summary>
    Public Sub CreateUpdate(sTable As String, Condicion As String)
        strState = "UPDATE"
        Condition = Condicion

        If TableCollection Is Nothing Then AddTable(sTable)
    End Sub

    ''' <summary>
    ''' Accepts the English and Spanish state names. Any other state returns an empty string and
    ''' leaves SQL unchanged.
    ''' </summary>
    Public Function CreateQuery() As String

        ' Trim of an unset (Nothing) state gives length 0, so a fresh builder produces an INSERT.
        If Len(Trim(strState)) = 0 Then strState = "INSERT"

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
    ''' Formats the number with the current culture, then replaces that culture's decimal separator
    ''' with '.'. For example, 1,5 from a comma culture becomes 1.5, so the value cannot be mistaken
    ''' for two list items.
    ''' </summary>
    Private Function FormatoDecimal(uValue As Double) As String

        Dim iCount As Long, sChar As String, S_F As String, Longitud As Long, Separador_Decimal As String

        S_F = Format(uValue, "")
        Longitud = Len(S_F)
        Separador_Decimal = SeparadorDecimal()
        sChar = "" : FormatoDecimal = ""

        ' Copies the text one character at a time, turning each separator character into '.' and
        ' keeping every other character.
        For iCount = 1 To Longitud
            sChar = Mid$(S_F, iCount, 1)
            If sChar = Separador_Decimal Then FormatoDecimal = FormatoDecimal + "."
            If sChar <> Separador_Decimal Then FormatoDecimal = FormatoDecimal + sChar
        Next
    End Function

    ''' <summary>
    ''' Detects the culture's separator by formatting 0.5 and looking for a '.'. If none is found,
    ''' it assumes ','.
    ''' </summary>
    Private Function SeparadorDecimal() As String

        Dim Numero_a_Revisar As Double, Resultado_Formato As String

        Numero_a_Revisar = 0.5
        Resultado_Formato = Format(Numero_a_Revisar, "")
        If At(".", Resultado_Formato) > 0 Then
            SeparadorDecimal = "."
        Else
            SeparadorDecimal = ","
        End If
    End Function

    ''' <summary>
    ''' Case-insensitive substring search that returns the 1-based position of the first match, or
    ''' 0. For example, clAt("ab", "xAB") returns 2.
    ''' </summary>
    Private Function clAt(ByVal strSearch As String, ByVal strText As String) As Long

        Dim n As Long, LargoCadena As Long, Retorno As Long, sChar As String
        'Cambiando el formato al Texto inicial
        Retorno = 0
        LargoCadena = Len(strSearch)
        strSearch = UCase(strSearch)
        strText = UCase(strText)

        For n = 1 To Len(strText)
            ' Near the end of the text, Mid$ returns fewer than LargoCadena characters, so a
            ' partial tail can never equal strSearch.
            sChar = Mid$(strText, n, LargoCadena)
            If sChar = strSearch Then
                Retorno = n
                Exit For
            End If
            Retorno = 0
        Next n
        clAt = Retorno
    End Function

    ''' <summary>
    ''' Compares single characters only, so a strSearch longer than one character never matches and
    ''' the result is 0.
    ''' </summary>
    Private Function At(ByVal strSearch As String, ByVal strText As String) As Long

        Dim n As Long, Retorno As Long, sChar As String
        'Cambiando el formato al Texto inicial
        Retorno = 0

        For n = 1 To Len(strText)

            sChar = Mid$(strText, n, 1)
            If sChar = strSearch Then
                Retorno = n
                Exit For
            End If
        Next n
        At = Retorno
    End Function

    ''' <summary>
    ''' strState is not cleared, so the next CreateQuery repeats the previous statement kind unless
    ''' it is set again.
    ''' </summary>
    Public Sub Reset()

        FieldsCollection = Nothing
        TableCollection = Nothing

        Condition = ""
        SQL = ""

    End Sub

    ''' <summary>
    ''' Splits strSearch on a one-character separator into List(1..n), leaving List(0) unused. For
    ''' example, "a,,b" on ',' returns 3 with "a", "" and "b".
    ''' </summary>
    Private Function Separador(ByVal Separator As String, ByVal strSearch As String, ByRef List() As String) As Long

        '   Separator   = Palabra Clave que se utilizara para buscar en strSearch
        '   strSearch   = Cadena de texto a buscar de donde se buscara Separator
        '   List()      = Lista que devolvera la funcion, se escribe asi: List, Por referencia
        '   Separador   = Retornara el total de palabras encontradas.

        Dim iCount As Long, strSearchLen As Long, Word As String, SlotCount As Long
        ' Adding a trailing separator makes the loop emit the last word as well.
        Word = "" : SlotCount = 0 : strSearch = strSearch & Separator
        strSearchLen = Len(strSearch)
        'Cambiando formato al texto inicial
        'para buscar el Separator
        SlotCount = 0

        For iCount = 1 To strSearchLen
            If Mid$(strSearch, iCount, 1) = Separator Then
                SlotCount = SlotCount + 1
                ReDim Preserve List(SlotCount)
                List(SlotCount) = Word
                Word = ""
            Else
                Word = Word & Mid$(strSearch, iCount, 1)
            End If
        Next iCount
        '  Sino fue de ese tipo de palabra, damos la vuelta como metodologia estandar para devolvera la lista de palabras
        Separador = SlotCount

    End Function

    ''' <summary>
    ''' Parses using the current culture; any failure, including Nothing, yields 0.
    ''' </summary>
    Private Function Val2(ByVal s As String) As Decimal
        Try
            Val2 = Decimal.Parse(s)
        Catch ex As Exception
            Val2 = 0
        End Try
    End Function

    '  Esta funcion apartada genera el query para insertar
    Private Function CreateInsertSpeed() As String

        ' Produces "INSERT INTO table (cols) VALUES (vals);". TableCollection and FieldsCollection
        ' must both be populated first.
        Dim iCount As Long, Parentesis As Long, i As Long, TablerField As BFields, TableLink As BTables
        Dim strInsert As StringBuilder = New StringBuilder
        Dim ActualTypeOfField As Object

        '   Query:   Para insertar varios campos
        '   Variables: iCount          = Total de tablas
        '              Parentesis      = Controlar los parentesis de la funcion
        '
        strInsert.Append("INSERT INTO ")

        'Query:  Por ahora solo funciona con 1 tabla
        iCount = TableCollection.Count
        ' Only the first table added is used.
        TableLink = TableCollection.Item(1)
        strInsert.Append(" ")
        strInsert.Append(LCase(TableLink.TableName))
        strInsert.Append(" ")
        strInsert.Append(" (")

        'Query:  Leyendo el Total de campos creado
        Parentesis = FieldsCollection.Count

        ' Writes the lowercased column names with commas between them. For fields Id and Name this
        ' gives " id, name".
        For i = 1 To Parentesis
            '   Recuperamos el campo a averiguar el tipo y por tanto el formato
            TablerField = FieldsCollection.Item(i)
            strInsert.Append(" ")

            strInsert.Append(LCase(TablerField.FieldName))
            If i <> Parentesis Then strInsert.Append(",")
        Next
        strInsert.Append(") VALUES (")

        ' The values are written in the same order as the columns, so positions line up.
        For i = 1 To Parentesis

            '   Recuperamos el campo a averiguar el tipo y por tanto el formato
            TablerField = FieldsCollection.Item(i)

            '   Leemos el tipo de datos que hay que escribir.
            With TablerField
                ' The runtime type of each value selects how its literal is written.
                ActualTypeOfField = VarType(.Value)
                Select Case ActualTypeOfField

                    Case VariantType.Empty, VariantType.Null
                        strInsert.Append("Null")
                    ' Integral values are written unquoted, as they are.
                    Case VariantType.Integer, VariantType.Long, VariantType.Byte, VariantType.Short
                        strInsert.Append(.Value)
                    ' Floating and decimal values go through FormatoDecimal so they always use '.'
                    ' as the decimal separator.
                    Case VariantType.Single, VariantType.Double, VariantType.Currency, VariantType.Decimal
                        strInsert.Append(FormatoDecimal(.Value))
                    ' Dates are written quoted in yyyyMMdd form, which drops the time part.
                    Case VariantType.Date
                        strInsert.Append("'")
                        strInsert.Append(Format(.Value, "yyyyMMdd"))
                        strInsert.Append("'")
                    Case VariantType.String

                        strInsert.Append("'")
                        ' Embedded single quotes are doubled, so it's becomes 'it''s'.
                        strInsert.Append(Replace(.Value, "'", "''"))
                        strInsert.Append("'")

                    ' Booleans are written as 1 or 0.
                    Case VariantType.Boolean
                        If .Value = True Then
                            strInsert.Append(1)
                        Else
                            strInsert.Append(0)
                        End If
                    ' Other types, Char among them, are written as Null when Nothing, and
                    ' otherwise as quoted, escaped ToString text.
                    Case Else
                        If .Value Is Nothing Then
                            strInsert.Append("Null")
                        Else
                            strInsert.Append("'")
                            strInsert.Append(Replace(.Value.ToString, "'", "''"))
                            strInsert.Append("'")
                        End If
                End Select
            End With

            If i <> Parentesis Then strInsert.Append(",")
        Next
        strInsert.Append(")")

        ' The statement is stored in SQL as well as returned.
        SQL = strInsert.ToString + ";"

        Return SQL

    End Function

    ''' <summary>
    ''' Produces "UPDATE table SET f = v, ... WHERE Condition;" using the same per-type value
    ''' formatting as the insert builder, again reading only the first table.
    ''' </summary>
    Private Function CreateUpdateSpeed()

        Dim n As Long, n2 As Long, TablerField As BFields, TableLink As BTables, ActualTypeOfField As Object
        Dim strUpdate As StringBuilder = New StringBuilder

        strUpdate.Append("UPDATE ")

        'Query:  Por ahora solo funciona con 1 tabla

        TableLink = TableCollection.Item(1)

        strUpdate.Append(LCase(TableLink.TableName))
        strUpdate.Append(" SET ")

        'Query:  Leyendo el Total de campos creado
        n2 = FieldsCollection.Count

        ' Each assignment starts with a space, and a comma follows every assignment except the
        ' last.
        For n = 1 To n2

            '   Recuperamos el campo a averiguar el tipo y por tanto el formato
            TablerField = FieldsCollection.Item(n)

            '   Leemos el tipo de datos que hay que escribir.
            With TablerField
                ActualTypeOfField = VarType(.Value)
                Select Case ActualTypeOfField

                    Case VariantType.Empty, VariantType.Null
                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        strUpdate.Append(" = Null")
                    Case VariantType.Integer, VariantType.Long, VariantType.Byte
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
                        strUpdate.Append(Format(.Value, "yyyyMMdd"))
                        strUpdate.Append("'")

                    Case VariantType.String
                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        strUpdate.Append(" = '")
                        strUpdate.Append(Replace(.Value, "'", "''"))
                        strUpdate.Append("'")

                    Case VariantType.Boolean

                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        If .Value = True Then
                            strUpdate.Append(" = 1")
                        Else
                            strUpdate.Append(" = 0")
                        End If

                    Case Else

                        strUpdate.Append(" ")
                        strUpdate.Append(LCase(.FieldName))
                        If .Value Is Nothing Then
                            strUpdate.Append(" = Null")
                        Else
                            strUpdate.Append(" = '")
                            strUpdate.Append(Replace(.Value.ToString, "'", "''"))
                            strUpdate.Append("'")
                        End If

                End Select
            End With

            If n <> n2 Then strUpdate.Append(",")
        Next

        ' When Condition is blank, no WHERE clause is added and the statement applies to every row
        ' of the table.
        If Len(Trim(Condition)) > 0 Then strUpdate.Append(" WHERE " + Condition)
        SQL = strUpdate.ToString + ";"

        Return SQL
    End Function

    '   Comando para guardar un campo para una tabla 
    Friend Class BFields
        Public TableName As String
        Public FieldName As String
        ''' <summary>
        ''' Untyped, so VarType of the stored value decides its SQL rendering.
        ''' </summary>
        Public Value
    End Class

    ''' <summary>
    ''' Holds a table name together with its parent and relation details as given to AddTable.
    ''' </summary>
    Friend Class BTables
        Public TableName As String
        Public TableParent As String
        Public Relation As String
        Public RelationType As String
        Public Principal As Boolean
    End Class

End Class
