Imports CFDI33
Imports System.Text
Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic

''' <summary>
''' Holds one Cassandra session and also builds CQL text from the tables and fields queued on it.
''' CreateQuery turns that queue into an INSERT or an UPDATE, stores the statement in SQL and
''' returns it. Exec only runs CQL text and does not read the queue.
''' </summary>
Public Class FenriBexCLOUD
    'Propiedades
    Public strState As String
    ''' <summary>
    ''' Keyed by table name, so adding the same name twice makes Collection.Add raise an error. Both
    ''' builders read only item 1.
    ''' </summary>
    Public TableCollection As Collection
    Public FieldsSigmaCollection As Collection
    ''' <summary>
    ''' Ordered BFields items. The builders walk this collection in order, so for INSERT the column
    ''' list and the VALUES list line up by position.
    ''' </summary>
    Public FieldsCollection As Collection
    ''' <summary>
    ''' Added after " WHERE " exactly as given, and only by the UPDATE builder, and only when it is
    ''' not blank.
    ''' </summary>
    Public Condition As String
    ''' <summary>
    ''' Holds the last statement built, with ";" appended. Reset sets it to an empty string.
    ''' </summary>
    Public SQL As Object
    'Variables privadas
    Private b As Cassandra.Builder
    Private session As Cassandra.ISession
    Private cluster As Cassandra.Cluster
    ''' <summary>
    ''' Set to "Ok." or to "Error: " plus the exception text by the constructor and by Exec. Callers
    ''' must read it, because neither one rethrows.
    ''' </summary>
    Public Message As String
    'Metodos y funciones
    Public Sub New(
            ByVal user As String, ByVal Password As String, ByVal keySpace As String, ByVal nodes As String())
        ' A failure while connecting does not throw out of the constructor. It leaves session as
        ' Nothing and the error text in Message, and disposes the cluster if it was already built.
        b = Cassandra.Cluster.Builder()
        Try

            For Each s As String In nodes
                Console.WriteLine("2.-" & s)
                ' Each node name is trimmed, so a list split from "a, b" still yields clean
                ' contact points.
                b.AddContactPoint(s.Trim)
            Next

            b.WithCredentials(user, Password)
            cluster = b.Build()

            ' The session is bound to keySpace, so CQL passed to Exec and the built statements can
            ' use table names without a keyspace prefix.
            session = cluster.Connect(keySpace)
            Message = "Ok."
        Catch ex As Exception
            Message = "Error: " & ex.ToString
            If cluster IsNot Nothing Then cluster.Dispose()
        End Try
    End Sub

    Public Sub Dispose()
        ' Any exception is swallowed. After a failed constructor session is Nothing, so execution
        ' stops at the first call; the constructor has already disposed the cluster in that case.
        Try
            session.Dispose()
            If cluster IsNot Nothing Then cluster.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the CQL synchronously. On an exception it records the error in Message and the function
    ''' ends without a Return, so the caller gets Nothing.
    ''' </summary>
    Public Function Exec(ByVal cql As String) As Cassandra.RowSet
        Try
            Dim rs = session.Execute(cql)
            Message = "Ok."
            Return rs
        Catch ex As Exception
            Message = "Error: " & ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' The default 0 is an Integer, so a field added without a value is written as the bare number
    ''' 0. The runtime type of uValue decides how the builders format it.
    ''' </summary>
    Public Sub AddField(ByVal cField As String, Optional ByVal uValue As Object = 0)
        Dim ItmX As BFields
        If FieldsCollection Is Nothing Then
            FieldsCollection = New Collection
        End If
        ItmX = New BFields
        ItmX.FieldName = cField
        ItmX.Value = uValue
        FieldsCollection.Add(ItmX)
    End Sub
    ''' <summary>
    ''' AsFunction makes both builders append Value as raw text, with no quoting or escaping, so it
    ''' can carry a CQL expression.
    ''' </summary>
    Public Sub AddFieldWithFunction(ByVal cField As String, Optional ByVal uValue As Object = 0)
        Dim ItmX As BFields
        If FieldsCollection Is Nothing Then
            FieldsCollection = New Collection
        End If
        ItmX = New BFields
        ItmX.FieldName = cField
        ItmX.Value = uValue
        ItmX.AsFunction = True
        FieldsCollection.Add(ItmX)
    End Sub

    ''' <summary>
    ''' Parent, relation and relation type are stored, but the builders in this class read only
    ''' TableName from the first table.
    ''' </summary>
    Public Sub AddTable(ByVal strTable As String,
            Optional ByVal strParent As String = "", Optional ByVal strRelation As String = "",
            Optional ByVal RelationType As String = "")
        Dim ItmX As BTables
        If TableCollection Is Nothing Then
            TableCollection = New Collection
        End If
        ItmX = New BTables
        ItmX.Relation = strRelation
        ItmX.TableName = strTable
        ItmX.TableParent = strParent
        ItmX.RelationType = RelationType
        TableCollection.Add(ItmX, strTable)
    End Sub

    ''' <summary>
    ''' The table is added only when no table is queued yet. Without a prior Reset, sTable is
    ''' ignored and the earlier first table is still used.
    ''' </summary>
    Public Sub CreateInsert(ByVal sTable As String)
        strState = "INSERT"
        If TableCollection Is Nothing Then
            AddTable(sTable)
        End If
    End Sub

    ''' <summary>
    ''' Condicion always replaces Condition, but the table follows the same first-table-only rule as
    ''' CreateInsert.
    ''' </summary>
    Public Sub CreateUpdate(ByVal sTable As String, ByVal Condicion As String)
        strState = "UPDATE"
        Condition = Condicion
        If TableCollection Is Nothing Then
            AddTable(sTable)
        End If
    End Sub

    ''' <summary>
    ''' Len(Trim(Nothing)) is 0, so an unset state falls back to INSERT. At least one table and an
    ''' existing FieldsCollection are needed before calling this.
    ''' </summary>
    Public Function CreateQuery() As String
        If Len(Trim(strState)) = 0 Then
            strState = "INSERT"
        End If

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
    ''' Format(uValue, "") writes the number in the current culture. Each character equal to that
    ''' culture's decimal separator is replaced with ".", so 3,75 on a comma culture becomes 3.75.
    ''' </summary>
    Private Function FormatoDecimal(ByVal uValue As Double) As String
        Dim strCadena As String
        Dim strFormateado As String
        Dim nLen As Long
        Dim nCont As Long
        Dim [cChar] As String
        Dim cSignoDecimal As String

        strCadena = Format(uValue, "")
        nLen = Len(strCadena)
        cSignoDecimal = SeparadorDecimal()
        [cChar] = ""
        strFormateado = ""
        For nCont = 1 To nLen
            [cChar] = Mid(strCadena, nCont, 1)
            If [cChar] = cSignoDecimal Then
                strFormateado = strFormateado + "."
            Else
                strFormateado = strFormateado + [cChar]
            End If
        Next
        Return strFormateado
    End Function

    Private Function SeparadorDecimal() As String
        Dim uValue As Double
        Dim strCadena As String
        Dim nPos As Long

        ' Formats one half and looks for a "." in it. If the result is "0.5" the separator is ".",
        ' and otherwise it is assumed to be ",".
        uValue = 1 / 2
        strCadena = Format(uValue, "")
        nPos = At(".", strCadena)

        If nPos > 0 Then
            Return "."
        Else
            Return ","
        End If
    End Function

    ''' <summary>
    ''' Case-insensitive substring search that returns the 1-based start of the first match, or 0.
    ''' For example, clAt("ab", "xAB") compares "XA" and then "AB", and returns 2.
    ''' </summary>
    Private Function clAt(ByVal strSearch As String, ByVal strText As String) As Long
        Dim nCont As Long
        Dim pos As Long
        Dim [cStr] As String
        Dim nLenString As Object
        nLenString = Len(strSearch)
        strSearch = UCase(strSearch)
        strText = UCase(strText)
        pos = 0
        For nCont = 1 To Len(strText)
            [cStr] = Mid(strText, nCont, nLenString)
            If [cStr] = strSearch Then
                pos = nCont
                Exit For
            Else
                pos = 0
            End If
        Next
        Return pos
    End Function
    ''' <summary>
    ''' Compares one character at a time against strSearch, so only a one-character search can
    ''' match. It returns the 1-based position of the first match, or 0.
    ''' </summary>
    Private Function At(ByVal strSearch As String, ByVal strText As String) As Long
        Dim pos As Long
        Dim strChar As String
        Dim nCont As Long

        pos = 0

        For nCont = 1 To Len(strText)
            strChar = Mid(strText, nCont, 1)
            If strChar = strSearch Then
                pos = nCont
                Exit For
            End If
        Next

        Return pos
    End Function

    ''' <summary>
    ''' strState is left as it was, so the next CreateQuery builds the same kind of statement unless
    ''' CreateInsert or CreateUpdate is called again.
    ''' </summary>
    Public Sub Reset()
        FieldsCollection = Nothing
        TableCollection = Nothing
        Condition = ""
        SQL = ""
    End Sub
    '=====================================================================================================
    '= Metodo que convierte una	cadena de caracteres separados por un caracter determinado	a un arre- =
    '= glo unidimensional, ejemplo SEPARADOR ("|" , "HOJAS|MANOS|CUBOS|CRUCES" , @MATRIZ) el resultado	   =
    '= obtenido es HOJAS	MANOS CUBOS	CRUCES en cada renglon correspondiente de la matriz, se aumentaron	   =
    '= caracteres al final de la cadena de caracteres aprovechando la interaccion del proximo en el primer-=
    '= ciclo, ya que si solo se esperan 3	separadores, con un	tercer ciclo se revisa si llego al final   =
    '= de la cadena, entonces toma el renglon y contador anterior							   =
    '=====================================================================================================

    Private Function Separador(ByVal Separator As String, ByVal strSearch As String, ByRef List() As String) As Long
        Dim nLenString As Long
        Dim nCount As Long
        Dim strCad As String = ""
        Dim pos As Long

        ' The trailing separator flushes the last piece. For example, "A|B" becomes "A|B|", which
        ' gives List(1)="A" and List(2)="B" and returns 2. Index 0 is never filled, and an empty
        ' input returns 1 with List(1)="".
        strSearch = strSearch + Separator
        nLenString = Len(strSearch)
        pos = 0
        For nCount = 1 To nLenString
            If Mid(strSearch, nCount, 1) = Separator Then
                pos = pos + 1
                ReDim Preserve List(pos)
                List(pos) = strCad
                strCad = ""
            Else
                strCad = strCad + Mid(strSearch, nCount, 1)
            End If
        Next
        Return pos
    End Function

    Private Function Val2(ByVal s As String) As Decimal

        Try
            ' Parses using the current culture. Any failure returns 0, so "abc" and "0" give the
            ' same result.
            Dim tValue = Decimal.Parse(s)
            Return tValue
        Catch e As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Produces text of the form "INSERT INTO  tabla  ( a, b) VALUES (1,'x');". Table and column
    ''' names are lowercased, but values are not.
    ''' </summary>
    Private Function CreateInsertSpeed() As String
        Dim cslQuery As New System.Text.StringBuilder

        Dim cntTables As Long
        Dim cntFields As Long
        Dim cntAux As Long
        Dim tIDX As BTables
        Dim fIDX As BFields
        Dim vType As Object

        'Iniciamos el armado de la cadena SQL para insertar
        cslQuery.Append("INSERT INTO ")

        'Obtenemos el numero de tablas a insertar
        cntTables = TableCollection.Count

        ' Only the first queued table is used, even when several were added.
        tIDX = TableCollection.Item(1)
        cslQuery.Append(" ")
        cslQuery.Append(LCase(tIDX.TableName))
        cslQuery.Append(" ")
        cslQuery.Append(" (")

        'Obtenemos el numero de campos a insertar
        cntFields = FieldsCollection.Count

        For cntAux = 1 To cntFields
            'Obtenemos el elemento solicitado
            fIDX = FieldsCollection.Item(cntAux)
            cslQuery.Append(" ")
            cslQuery.Append(LCase(fIDX.FieldName))
            If Not cntAux = cntFields Then
                cslQuery.Append(",")
            End If
        Next

        cslQuery.Append(") VALUES (")

        'Generamos un por uno los valores para cada campo y su respectivo tipo
        For cntAux = 1 To cntFields
            'Obtenemos el elemento solicitado
            fIDX = FieldsCollection.Item(cntAux)
            With fIDX
                ' The runtime type of Value picks the literal form. Raw function text skips the
                ' type switch entirely.
                If Not fIDX.AsFunction Then
                    vType = VarType(.Value)
                    Select Case vType
                        ' Empty and DBNull values become the CQL Null keyword.
                        Case VariantType.Empty, VariantType.Null
                            cslQuery.Append("Null")
                        Case VariantType.Integer, VariantType.Long, VariantType.Byte, VariantType.Short
                            cslQuery.Append(.Value)
                        ' Floating and decimal values go through FormatoDecimal, so a
                        ' comma-culture machine still emits "." as the decimal point.
                        Case VariantType.Single, VariantType.Double, VariantType.Currency, VariantType.Decimal
                            cslQuery.Append(FormatoDecimal(.Value))
                        Case VariantType.Date
                            cslQuery.Append("'")
                            ' Only the date part is written; any time of day is dropped.
                            cslQuery.Append(Format(.Value, "yyyy-MM-dd"))
                            cslQuery.Append("'")
                        Case VariantType.String
                            cslQuery.Append("'")
                            ' Single quotes are doubled to keep the literal closed. For example,
                            ' it's becomes 'it''s'.
                            cslQuery.Append(Replace(.Value, "'", "''"))
                            cslQuery.Append("'")
                        Case VariantType.Boolean
                            If .Value = True Then
                                cslQuery.Append("true")
                            Else
                                cslQuery.Append("false")
                            End If
                        ' Any other type is converted to its string form and quoted like a string.
                        Case Else
                            cslQuery.Append("'")
                            cslQuery.Append(Replace(Convert.ToString(.Value), "'", "''"))
                            cslQuery.Append("'")
                    End Select
                Else
                    cslQuery.Append(.Value)
                End If
            End With

            If Not cntAux = cntFields Then
                cslQuery.Append(",")
            End If
        Next

        cslQuery.Append(")")
        SQL = cslQuery.ToString & ";"
        Return SQL
    End Function

    ''' <summary>
    ''' Produces text of the form "UPDATE tabla SET a = 1, b = 'x' WHERE cond;". Values use the same
    ''' type mapping as the INSERT builder.
    ''' </summary>
    Private Function CreateUpdateSpeed()


        Dim cslQuery As New System.Text.StringBuilder

        Dim cntFields As Long
        Dim cntAux As Long
        Dim tIDX As BTables
        Dim fIDX As BFields
        Dim vType As Object

        'Iniciamos el armado de la cadena SQL para insertar
        cslQuery.Append("UPDATE ")

        tIDX = TableCollection.Item(1)
        cslQuery.Append(LCase(tIDX.TableName))
        cslQuery.Append(" SET ")

        'Obtenemos el numero de campos a insertar
        cntFields = FieldsCollection.Count

        'Generamos un por uno los valores para cada campo y su respectivo tipo
        For cntAux = 1 To cntFields
            'Obtenemos el elemento solicitado
            fIDX = FieldsCollection.Item(cntAux)
            With fIDX
                If Not fIDX.AsFunction Then
                    vType = VarType(.Value)
                    Select Case vType
                        Case VariantType.Empty, VariantType.Null
                            cslQuery.Append(" ")
                            cslQuery.Append(LCase(.FieldName))
                            cslQuery.Append(" = Null")
                        Case VariantType.Integer, VariantType.Long, VariantType.Byte, VariantType.Short
                            cslQuery.Append(" ")
                            cslQuery.Append(LCase(.FieldName))
                            cslQuery.Append(" = " & .Value)
                        Case VariantType.Single, VariantType.Double, VariantType.Currency, VariantType.Decimal
                            cslQuery.Append(" ")
                            cslQuery.Append(LCase(.FieldName))
                            cslQuery.Append(" = " & FormatoDecimal(.Value))
                        Case VariantType.Date
                            cslQuery.Append(" ")
                            cslQuery.Append(LCase(.FieldName) & " = '")
                            cslQuery.Append(Format(.Value, "yyyy-MM-dd"))
                            cslQuery.Append("'")
                        Case VariantType.String
                            cslQuery.Append(" ")
                            cslQuery.Append(LCase(.FieldName))
                            cslQuery.Append(" = '")
                            cslQuery.Append(Replace(.Value, "'", "''"))
                            cslQuery.Append("'")
                        Case VariantType.Boolean
                            cslQuery.Append(" ")
                            cslQuery.Append(LCase(.FieldName))
                            If .Value = True Then
                                cslQuery.Append(" = true")
                            Else
                                cslQuery.Append(" = false")
                            End If
                        Case Else
                            cslQuery.Append(" ")
                            cslQuery.Append(LCase(.FieldName))
                            cslQuery.Append(" = '")
                            cslQuery.Append(Replace(.Value.ToString, "'", "''"))
                            cslQuery.Append("'")
                    End Select
                Else
                    cslQuery.Append(" ")
                    cslQuery.Append(LCase(.FieldName))
                    cslQuery.Append(" = " & .Value)
                End If
            End With

            If Not cntAux = cntFields Then
                cslQuery.Append(",")
            End If
        Next
        ' With a blank Condition the statement has no WHERE clause.
        If Len(Trim(Condition)) > 0 Then cslQuery.Append(" WHERE " & Condition)

        SQL = cslQuery.ToString & ";"
        Return SQL
    End Function
End Class
