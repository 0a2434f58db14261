' Stores and removes precomputed search entries in a Cassandra keyspace by building CQL statements
' and running them through the shared webmi object. initSearchTables must run first: it sets
' keySpace, opens the connection and creates the keyspace and both tables. insertarEnBusquedas
' expands a query into word combinations and writes a searches row and a searchesdetail row for
' each one, in batches. borrarEnBusquedas repeats the same expansion so its keys match, then
' deletes the detail rows. PrepareText and PrepareSearch normalize raw text, and GetHash returns
' an MD5 hex string.
Imports System.Text


Public Class indagandis

    ''' <summary>
    ''' Single connection shared by every method; initSearchTables opens it, and the insert and
    ''' delete methods reuse it.
    ''' </summary>
    Public webmi As New webmi
    ''' <summary>
    ''' Prefix for every table name; insert and delete build names such as keySpace &amp;
    ''' ".searches", so initSearchTables must set it first.
    ''' </summary>
    Public keySpace As String = ""
    ''' <summary>
    ''' Running count of combinations accepted by both insert and delete; nothing shown resets it.
    ''' </summary>
    Public n As Long = 0


    ''' <summary>
    ''' Collects the INSERTs into a StringBuilder and runs them as CQL batches. It returns "Ok." or
    ''' an error text; exceptions come back as "Error: " plus ex.ToString instead of being thrown.
    ''' </summary>
    Public Function insertarEnBusquedas(nombreBusqueda As String, busqueda As String, resultado As String, resultado2 As String, constantString As String, nPalabras As Integer, mostrar As String) As String

        Try
            Dim resp As String = ""

            ' Caps the query at 512 characters before expansion; a 600-character query keeps only
            ' its first 512.
            If busqueda.Length >= 512 Then
                busqueda = busqueda.Substring(0, 512)
            End If

            ' detectPatternsInData fills arrayOfSearchConvinations from busqueda; each entry is
            ' handled below as comma-separated terms.
            Dim dp As New detectPatternsInData
            dp.searchToolConvinations(busqueda)

            Dim ON_GOING As Integer = 0
            Dim sb As New Text.StringBuilder

            Console.WriteLine("Tamaño de la busqueda: " & busqueda & " --> " & dp.arrayOfSearchConvinations.Length)

            For Each line In dp.arrayOfSearchConvinations
                If Not String.IsNullOrEmpty(line) Then

                    ' With nPalabras = 3, "rojo,coche,barato,nuevo" splits into 4 parts and is
                    ' skipped; the count is taken before constantString is added, so the prefix
                    ' never counts toward the limit.
                    If line.Split(",").Length <= nPalabras Then

                        Me.n += 1

                        ' A constantString of " Tienda " turns "rojo,coche" into
                        ' "tienda,rojo,coche".
                        If Not String.IsNullOrEmpty(constantString) Then
                            line = constantString.Trim.ToLower & "," & line
                        End If

                        ' The combination text itself is the key, and the detail key joins both
                        ' results, so writing the same pair again overwrites the earlier row
                        ' rather than duplicating it.
                        Dim newSearchId As String = line
                        Dim hashResult As String = resultado & "," & resultado2

                        ' Each statement follows the same order (Reset, CreateInsert, AddField
                        ' calls, CreateQuery), and its text is then read from SQL.
                        Me.webmi.Reset()
                        Me.webmi.CreateInsert(keySpace & ".searches")
                        Me.webmi.AddField("nombreDeBusqueda", nombreBusqueda, False)
                        Me.webmi.AddField("hashkey", newSearchId, False)
                        Me.webmi.AddField("textdata", line, False)
                        ' True is passed only with toTimestamp(now()), the CQL function for the
                        ' server's current time; plain text values pass False.
                        Me.webmi.AddField("created", "toTimestamp(now())", True)
                        Me.webmi.CreateQuery()

                        sb.AppendLine(Me.webmi.SQL)

                        Me.webmi.Reset()
                        Me.webmi.CreateInsert(keySpace & ".searchesdetail")
                        Me.webmi.AddField("hashkey", newSearchId, False)
                        Me.webmi.AddField("hashkeyresult", hashResult, False)
                        Me.webmi.AddField("result1", resultado, False)
                        Me.webmi.AddField("result2", resultado2, False)
                        Me.webmi.AddField("result3", mostrar, False)
                        Me.webmi.AddField("used", 0)
                        Me.webmi.AddField("lastused", "toTimestamp(now())", True)
                        Me.webmi.AddField("weight", 0)
                        Me.webmi.AddField("promotion", 0)
                        Me.webmi.AddField("duration", "", False)
                        Me.webmi.AddField("created", "toTimestamp(now())", True)
                        Me.webmi.CreateQuery()

                        sb.AppendLine(Me.webmi.SQL)

                        ON_GOING += 1

                        ' Each batch is sent after 100 combinations, which means 200 INSERTs. On a
                        ' non-"Ok." reply it returns at once: earlier batches stay written and
                        ' later combinations are never sent.
                        If ON_GOING = 100 Then
                            resp = webmi.Execute("BEGIN BATCH" & vbCrLf & sb.ToString & "APPLY BATCH")
                            If resp <> "Ok." Then
                                Return "Error saving string search: " & resp
                            End If
                            sb = New Text.StringBuilder
                            ON_GOING = 0
                        End If


                    End If

                End If
            Next

            ' Sends the remainder. For example, 250 combinations give two full batches and then
            ' one batch of 50. If no combination passes the filter, nothing is executed and "Ok."
            ' is returned.
            If sb.Length > 0 Then
                resp = webmi.Execute("BEGIN BATCH" & vbCrLf & sb.ToString & "APPLY BATCH")
                If resp <> "Ok." Then
                    Return "Error saving string search: " & resp
                End If
                sb = New Text.StringBuilder
            End If


            Return "Ok."

        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Uses the same truncation, expansion, filter and prefix as insertarEnBusquedas so the keys
    ''' match. It deletes only searchesdetail rows, one statement per combination with no batching,
    ''' and leaves the searches rows in place.
    ''' </summary>
    Public Function borrarEnBusquedas(nombreBusqueda As String, busqueda As String, resultado As String, resultado2 As String, constantString As String, nPalabras As Integer, mostrar As String) As String

        Try
            Dim resp As String = ""

            If busqueda.Length >= 512 Then
                busqueda = busqueda.Substring(0, 512)
            End If

            Dim dp As New detectPatternsInData
            dp.searchToolConvinations(busqueda)

            Dim ON_GOING As Integer = 0
            Dim sb As New Text.StringBuilder

            Console.WriteLine("Tamaño de la busqueda (eliminando): " & busqueda & " --> " & dp.arrayOfSearchConvinations.Length)

            For Each line In dp.arrayOfSearchConvinations
                If Not String.IsNullOrEmpty(line) Then

                    If line.Split(",").Length <= nPalabras Then

                        Me.n += 1

                        If Not String.IsNullOrEmpty(constantString) Then
                            line = constantString.Trim.ToLower & "," & line
                        End If

                        Dim newSearchId As String = line
                        Dim hashResult As String = resultado & "," & resultado2

                        ' Single quotes are doubled so they stay inside the CQL string literals.
                        ' The first failure is returned as is, without any prefix.
                        resp = Me.webmi.Execute("DELETE FROM " & keySpace & ".searchesdetail WHERE hashkey = '" & newSearchId.Replace("'", "''") & "' AND hashkeyresult = '" & hashResult.Replace("'", "''") & "'")

                        If resp <> "Ok." Then
                            Return resp
                        End If

                    End If

                End If
            Next


            Return "Ok."

        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try

    End Function


    ''' <summary>
    ''' Counts comma-separated items; an empty string gives 1, because Split returns one empty
    ''' element.
    ''' </summary>
    Public Function cuentaPalabras(frase As String) As Integer
        Dim arr() As String = frase.Split(",")
        Return arr.Length
    End Function

    ''' <summary>
    ''' "¿Dónde está el coche?" becomes "donde esta coche" in PrepareText and then
    ''' "donde,esta,coche".
    ''' </summary>
    Public Function PrepareSearch(search As String) As String
        Return PrepareText(search).Replace(" "c, ","c)
    End Function

    ''' <summary>
    ''' Hyphens and underscores are removed before the regex, so "e-mail" becomes "email". Other
    ''' runs of characters outside the class become one space, and repeated whitespace is then
    ''' collapsed. Stop words are only removed when a space sits on each side, so a leading "el
    ''' coche" stays unchanged.
    ''' </summary>
    Public Function PrepareText(frase As String) As String

        frase = frase.Trim
        frase = frase.ToLower
        frase = frase.Replace("á", "a")
        frase = frase.Replace("é", "e")
        frase = frase.Replace("í", "i")
        frase = frase.Replace("ó", "o")
        frase = frase.Replace("ú", "u")
        frase = frase.Replace("?", "")
        frase = frase.Replace("¿", "")
        frase = frase.Replace("!", "")
        frase = frase.Replace("¡", "")
        frase = frase.Replace("-", "")
        frase = frase.Replace("_", "")

        frase = System.Text.RegularExpressions.Regex.Replace(frase, "[^A-Za-z-Ñ-ñ1234567890#@:]+", " ")
        frase = System.Text.RegularExpressions.Regex.Replace(frase, "\s{2,}", " ")


        'eliminamos ahora los stop words o palabars mas usadas:
        frase = frase.Replace(" de ", " ")
        frase = frase.Replace(" el ", " ")
        frase = frase.Replace(" la ", " ")
        frase = frase.Replace(" las ", " ")
        frase = frase.Replace(" lo ", " ")
        frase = frase.Replace(" los ", " ")
        frase = frase.Replace(" que ", " ")
        frase = frase.Replace(" a ", " ")
        frase = frase.Replace(" y ", " ")
        frase = frase.Replace(" e ", " ")
        frase = frase.Replace(" ha ", " ")
        frase = frase.Replace(" un ", " ")
        frase = frase.Replace(" una ", " ")
        frase = frase.Replace(" unos ", " ")
        frase = frase.Replace(" unas ", " ")
        frase = frase.Replace(" del ", " ")
        frase = frase.Replace(" del ", " ")
        frase = frase.Replace(" como ", " ")
        frase = frase.Replace(" en ", " ")
        frase = frase.Replace(" tal ", " ")
        frase = frase.Replace(" iva ", " ")
        ' The standalone tokens 16, 00 and 0 are dropped in the same way as the stop words above.
        frase = frase.Replace(" 16 ", " ")
        frase = frase.Replace(" 00 ", " ")
        frase = frase.Replace(" 0 ", " ")

        Return frase

    End Function


    ''' <summary>
    ''' Returns the MD5 of the UTF-8 bytes as 32 uppercase hex characters; "X2" pads each byte to
    ''' two digits.
    ''' </summary>
    Public Function GetHash(theInput As String) As String

        Using hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Dim data As Byte() = hasher.ComputeHash(Encoding.UTF8.GetBytes(theInput))
            Dim sBuilder As New Text.StringBuilder
            For i As Integer = 0 To data.Length - 1
                sBuilder.Append(data(i).ToString("X2"))
            Next
            Return sBuilder.ToString
        End Using

    End Function

    ''' <summary>
    ''' Stops at the first step that fails and returns that message. Unlike the other methods, it
    ''' reports only ex.Message.
    ''' </summary>
    Public Function initSearchTables(keyspace As String, StringKey As String, server As String, replicas As Integer) As String

        Try

            Me.keySpace = keyspace

            Dim resp As String = ""

            resp = webmi.startConnection(StringKey, server)
            If resp <> "Ok." Then
                Return resp
            End If

            Dim re As String = ""

            ' replicas sets the replication factor for the data center 'datacenter1'. IF NOT
            ' EXISTS makes repeat calls harmless, but an existing keyspace keeps its current
            ' replication.
            re = webmi.Execute("CREATE KEYSPACE IF NOT EXISTS " & keyspace.Trim.ToLower & " WITH REPLICATION = { 'class' : 'NetworkTopologyStrategy', 'datacenter1' : " & replicas & " };")
            If re <> "Ok." Then
                Return "Error on create workspace: " & re
            End If

            ' nombreDeBusqueda is the partition and hashkey the clustering key, so all
            ' combinations under one search name share a partition.
            re = webmi.Execute("CREATE TABLE IF NOT EXISTS " & keyspace.Trim.ToLower & ".searches (nombreDeBusqueda text, hashkey text, textdata text, created Timestamp, PRIMARY KEY( nombreDeBusqueda, hashkey ) );")
            If re <> "Ok." Then
                Return "Error on create table searches: " & re
            End If

            ' hashkey partitions the table and hashkeyresult clusters it, so one combination can
            ' hold many result pairs. The delete's WHERE clause gives the full primary key.
            re = webmi.Execute("CREATE TABLE IF NOT EXISTS " & keyspace.Trim.ToLower & ".searchesdetail (hashkey text, hashkeyresult text, result1 text, result2 text, result3 text, used bigint, lastused Timestamp, weight bigint, promotion bigint, duration text, created Timestamp, PRIMARY KEY( hashkey, hashkeyresult ) );")
            If re <> "Ok." Then
                Return "Error on create table searchesdetail: " & re
            End If

            Return "Ok."

        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try

    End Function


End Class
