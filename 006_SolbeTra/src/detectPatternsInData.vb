Imports System.Text
Imports Cassandra
''' <summary>
''' Module used to detect system behaviors in data, the system requires an array of string of semicolon delimitered columns. 
''' Its a combination of techniques like Markov chains, Case-Based reasoning and Induction reasoning using data and data equivalency concepts.
''' </summary>
Public Class detectPatternsInData


    ''' <summary>
    ''' Input elements for createElements, which stores their combinations. wordSeparation,
    ''' searchToolConvinations and analisisToolConvinations shrink this array to a single slot, so
    ''' call createElements before any of them.
    ''' </summary>
    Public arrayOfData() As String
    Public ConnectionString As String
    Public nameOfDataTable As String
    Public secondaryKey As String
    ''' <summary>
    ''' Shared output buffer of search tokens. Each tokenizing method overwrites it. The
    ''' processTextData overloads append the results of each fragment into a list and write the
    ''' whole list back here. saveSearches then reads it.
    ''' </summary>
    Public arrayOfSearchConvinations() As String
    ''' <summary>
    ''' Full constructor for the SQL Server path: createElements needs all four values, including
    ''' secondaryKey.
    ''' </summary>
    Public Sub New(arrayOfData As String(), ConnectionString As String, nameOfDataTable As String, secondaryKey As String)
        Me.arrayOfData = arrayOfData
        Me.ConnectionString = ConnectionString
        Me.nameOfDataTable = nameOfDataTable
        Me.secondaryKey = secondaryKey
    End Sub

    ''' <summary>
    ''' Leaves arrayOfData and secondaryKey as Nothing. That is enough for initTables, but not for
    ''' createElements.
    ''' </summary>
    Public Sub New(ConnectionString As String, nameOfDataTable As String)
        Me.ConnectionString = ConnectionString
        Me.nameOfDataTable = nameOfDataTable
    End Sub
    ''' <summary>
    ''' Used for the Cassandra path, where the connection comes later from initSearches or
    ''' initSearchTables.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Procedure that register in the database the info of convinations of the elements detected.
    ''' </summary>
    ''' <returns></returns>
    Public Function createElements() As String
        Dim position As Integer = 0
        Dim i As Integer = arrayOfData.Length - 1
        Dim j As Integer = 0
        Try

            Dim convinations() As String

            ' createConvinations returns Nothing when no element is followed by another non-empty
            ' one, for example with a single word. The For Each below then throws, and the Catch
            ' turns that into the error string.
            convinations = createConvinations(arrayOfData)

            For Each convination As String In convinations

                Dim sqlTool As New SQLServerToolsV20
                ' The MD5 hex of the combination text is the row key. The same text always gives
                ' the same key, so repeated combinations land on one row.
                Dim theKey As String = GetHash(convination)
                sqlTool.SetConnection(ConnectionString)

                ' The key is only hex digits, so it can be embedded in quotes directly. Reset
                ' clears the tool before it builds the insert.
                Dim dtExists As DataTable = sqlTool.SQLTable("SELECT masterkey FROM [" & nameOfDataTable & "] WHERE masterkey = '" & theKey & "'")
                sqlTool.Reset()
                ' First sighting of a combination: it gets one occurrence and all ten totals start
                ' at zero.
                If dtExists.Rows.Count() = 0 Then
                    sqlTool.CreateInsert(nameOfDataTable)
                    sqlTool.AddField("masterkey", theKey)
                    sqlTool.AddField("secondarykey", secondaryKey)
                    sqlTool.AddField("description1", convination)
                    sqlTool.AddField("description2", "")
                    sqlTool.AddField("ocurrencyes", 1)
                    sqlTool.AddField("totals1", 0)
                    sqlTool.AddField("totals2", 0)
                    sqlTool.AddField("totals3", 0)
                    sqlTool.AddField("totals4", 0)
                    sqlTool.AddField("totals5", 0)
                    sqlTool.AddField("totals6", 0)
                    sqlTool.AddField("totals7", 0)
                    sqlTool.AddField("totals8", 0)
                    sqlTool.AddField("totals9", 0)
                    sqlTool.AddField("totals10", 0)
                    sqlTool.Exec()
                Else
                    ' Already known: only the occurrence counter grows. The totals columns are
                    ' left untouched.
                    sqlTool.SQLExec("UPDATE [" & nameOfDataTable & "] SET ocurrencyes = ocurrencyes + 1 WHERE masterkey = '" & theKey & "'")
                End If

                ' The table with the "2" suffix counts each combination separately per
                ' secondaryKey. Single quotes in that value are doubled so it stays one SQL
                ' literal.
                dtExists = sqlTool.SQLTable("SELECT masterkey FROM [" & nameOfDataTable & "2] WHERE masterkey = '" & theKey & "' AND secondaryKey = '" & Replace(secondaryKey, "'", "''") & "'")
                sqlTool.Reset()
                If dtExists.Rows.Count() = 0 Then
                    sqlTool.CreateInsert(nameOfDataTable & "2")
                    sqlTool.AddField("masterkey", theKey)
                    sqlTool.AddField("secondarykey", secondaryKey)
                    sqlTool.AddField("description1", convination)
                    sqlTool.AddField("description2", "")
                    sqlTool.AddField("ocurrencyes", 1)
                    sqlTool.Exec()
                Else
                    sqlTool.SQLExec("UPDATE [" & nameOfDataTable & "2] SET ocurrencyes = ocurrencyes + 1 WHERE masterkey = '" & theKey & "' AND secondaryKey = '" & Replace(secondaryKey, "'", "''") & "'")
                End If


            Next





            Return "Ok."
        Catch ex As Exception
            ' Errors are returned as text and not thrown. Combinations processed before the
            ' failure stay recorded.
            Return "Error createElements: " & ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Function for create the posible convinations of elements in the array
    ''' </summary>
    ''' <param name="aData">Array of strings</param>
    ''' <returns>Array of strings</returns>
    Public Function createConvinations(ByVal aData() As String) As String()
        ' For each start i, every later position j restarts elem at aData(i) and then appends each
        ' element after j, recording every growing prefix. For ["a","b","c"] this gives "a,b",
        ' "a,b,c", "a,c", "b,c". Single elements are never emitted, and each combination keeps the
        ' original order. An empty start produces nothing, and an empty later element is skipped
        ' while the chain continues. With no output, the array is never sized and Nothing is
        ' returned.
        Dim convinations() As String
        Dim position As Integer = 0
        Dim elem As String = ""
        Dim repeated As Boolean = False

        Dim i As Integer = 0
        For i = 0 To aData.Length() - 1
            Dim j As Integer = i
            ' Resetting elem here is what starts a new chain for each j. Without it, the chains of
            ' different j would run together.
            For j = i To aData.Length() - 1
                elem = aData(i)
                Dim k As Integer = j + 1
                For k = j + 1 To aData.Length() - 1
                    If k > aData.Length() - 1 Then Exit For
                    If Not String.IsNullOrEmpty(elem) Then
                        If Not String.IsNullOrEmpty(aData(k)) Then
                            elem = elem & "," & aData(k)

                            ReDim Preserve convinations(position)
                            convinations(position) = elem
                            position = position + 1
                        End If
                    End If
                Next
            Next
        Next
        ' Four words yield 10 combinations (6 starting at the first word, 3 at the second, 1 at
        ' the third). The count grows roughly with the cube of the word count.
        Return convinations
    End Function

    ''' <summary>
    ''' Process the text string for deleting no alphanumeric characters and force to use comma the separator of strings
    ''' </summary>
    ''' <param name="frase">string of text</param>
    ''' <returns>string sorted</returns>
    Public Function PrepareText(ByVal frase As String) As String

        ' Normalizes text so equal phrases hash to the same key. The steps are trim, lowercase,
        ' fold accented vowels, drop Spanish and English question and exclamation marks, and then
        ' remove stop words.
        frase = frase.Trim()
        frase = frase.ToLower()
        frase = frase.Replace("á", "a")
        frase = frase.Replace("é", "e")
        frase = frase.Replace("í", "i")
        frase = frase.Replace("ó", "o")
        frase = frase.Replace("ú", "u")
        frase = frase.Replace("?", "")
        frase = frase.Replace("¿", "")
        frase = frase.Replace("!", "")
        frase = frase.Replace("¡", "")
        ' Each run of characters outside the allowed class becomes one space. Digits and # @ : .
        ' are kept, so periods survive for processTextData to split on.
        frase = System.Text.RegularExpressions.Regex.Replace(frase, "[^A-Za-z-Ñ-ñ1234567890#@:.]+", " ")
        ' Collapses the space runs left by the replacements, so splitting on a single space gives
        ' words.
        frase = System.Text.RegularExpressions.Regex.Replace(frase, "\s{2,}", " ")

        ' A stop word is removed only when padded by spaces, so one at the very start or end
        ' survives. Consecutive identical ones share a space, so "x de de y" becomes "x de y".
        ' Example: "¿Cuál es el precio?" becomes "cual es precio".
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

        Return frase

    End Function

    Public Function PrepareSearch(ByVal search As String) As String
        ' Produces the comma-joined form used by the combinations. GetHash of this result matches
        ' the hashkey that saveSearches stores for the same words.
        Return PrepareText(search).Replace(" ", ",")
    End Function

    ''' <summary>
    ''' Procedure that orquestate the text processing for detecting convinations of data. The separation is splitted by dots and after commas and after semicolons
    ''' </summary>
    ''' <param name="textData">Array of strings</param>
    ''' <returns>OK. if the procesing is right done or Error: if some kind of exception is realized in the process.</returns>
    Public Function processTextData(ByVal textData As String) As String
        Try
            ' Sentences are split on periods, and each sentence on commas. Each fragment is
            ' expanded by searchToolConvinations, and all results are appended to one list.
            Dim textTokens() As String = textData.Split(".")
            Dim allConvinations As New System.Collections.Generic.List(Of String)

            For Each myToken As String In textTokens
                Dim textSubTokens() As String = myToken.Split(",")
                ' A semicolon split is used only when the fragment has no comma.
                If textSubTokens.Length = 1 Then textSubTokens = myToken.Split(";")

                For Each mySubToken As String In textSubTokens
                    ' searchToolConvinations replaces the buffer, so it has to be copied into the
                    ' list before the next fragment.
                    searchToolConvinations(mySubToken)
                    allConvinations.AddRange(arrayOfSearchConvinations)

                Next
            Next
            ' The buffer ends up holding the tokens of every fragment, ready for saveSearches.
            arrayOfSearchConvinations = allConvinations.ToArray()
            Return "Ok."
        Catch ex As Exception
            Return ("Error: " & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Shared Cassandra session used by search, insertEquivalence, saveSearches and the
    ''' parameterless initSearchTables. initSearches or the four-argument initSearchTables must set
    ''' it first.
    ''' </summary>
    Public webmi As webmi
    Public Function initSearches(keyspace As String, StringKey As String, server As String) As String

        ' Any key other than this fixed literal is rejected before any connection is attempted.
        If StringKey <> "YOUR_ACCESS_KEY" Then Return "Error: Access not authorized"

        webmi = New webmi
        Dim aStatus As String = ""
        aStatus = webmi.startConnection(StringKey, server)
        Dim result As String = ""
        If aStatus = "Ok." Then
            ' The keyspace is selected on the session, so later unqualified table names such as
            ' equivalences resolve in it.
            result = webmi.Execute("USE " & keyspace & ";")

        Else
            Return "Error: not init connection: " & aStatus
        End If
        Return result

    End Function

    ''' <summary>
    ''' Recursion depth and the normalized searches already run during one top-level search call.
    ''' Together they stop equivalence loops from recursing forever.
    ''' </summary>
    Private searchDepth As Integer = 0
    Private visitedSearches As New System.Collections.Generic.HashSet(Of String)
    ''' <summary>
    ''' Rows accumulate here across calls, including recursive ones. Nothing in this class clears
    ''' it, so the caller must reset it between independent searches.
    ''' </summary>
    Public searchResults As DataTable
    ''' <summary>
    ''' Function for search in engine
    ''' </summary>
    ''' <param name="tablename">Table name in cassandra keyspace</param>
    ''' <param name="searchtype">Type of search name</param>
    ''' <param name="datatofind">data to find</param>
    ''' <returns></returns>
    Public Function search(tablename As String, searchtype As String, datatofind As String) As String

        ' The Finally block undoes this even on early returns, so depth returns to 0 after each
        ' top-level call.
        searchDepth = searchDepth + 1
        Try
            datatofind = PrepareText(datatofind).Replace(" ", ",")
            ' Only the outermost call starts a fresh visited set. Recursive calls share it.
            If searchDepth = 1 Then visitedSearches.Clear()
            ' HashSet.Add returns False for a repeat, so a text already tried in this search is
            ' skipped.
            If Not visitedSearches.Add(datatofind) Then Return "Ok."

            ' The lookup goes by partition key searchtype and clustering key hashkey, so the
            ' normalized text must hash exactly as saveSearches hashed it. At most 200 rows are
            ' returned per lookup.
            Dim result As String = webmi.Execute("SELECT * FROM " & tablename & " WHERE searchtype = '" & Replace(searchtype, "'", "''") & "' AND hashkey = '" & GetHash(datatofind) & "' LIMIT 200")

            If result <> "Ok." Then Return result

            ' Columns are taken from the first result set that arrives and then kept for all later
            ' rows.
            If searchResults Is Nothing Then
                searchResults = New DataTable
                For Each col As CqlColumn In webmi.Rows.Columns
                    searchResults.Columns.Add(col.Name, col.Type)
                Next
            End If

            For Each aRow As Cassandra.Row In webmi.Rows
                Dim newRow As DataRow = searchResults.Rows.Add
                For Each col As CqlColumn In webmi.Rows.Columns
                    ' A missing cell is stored as DBNull.Value, the DataTable form of an absent
                    ' value.
                    If aRow(col.Name) Is Nothing Then
                        newRow(col.Name) = DBNull.Value
                    Else
                        newRow(col.Name) = aRow(col.Name)
                    End If
                Next
            Next
            ' Fallback: drop the last word and search again. "precio,total,mensual" is retried as
            ' "precio,total" and then "precio". A single word leaves tosearch empty and stops the
            ' shortening. The check is against all accumulated rows, not only this call's.
            If searchResults.Rows.Count() = 0 Then
                Dim cols() As String = datatofind.Split(",")
                Dim tosearch As String = ""
                For a As Integer = 0 To cols.Length() - 2
                    tosearch = tosearch & cols(a) & ","
                Next
                If Not String.IsNullOrEmpty(tosearch) Then
                    tosearch = tosearch.Substring(0, tosearch.Length() - 1)
                    Dim aStatus As String = search(tablename, searchtype, tosearch)
                End If
            End If


            ' Still nothing: each equivalence recorded for the first word is searched in turn.
            ' Each one is normalized again, and the visited set stops loops.
            If searchResults.Rows.Count() = 0 Then
                Dim cols() As String = datatofind.Split(",")
                If cols.Length() > 0 Then
                    If Not String.IsNullOrEmpty(cols(0)) Then
                        Dim rowSet1 As RowSet = webmi.ExecuteRows("SELECT * FROM equivalences WHERE keyword = '" & Replace(cols(0), "'", "''") & "'")
                        For Each row As Cassandra.Row In rowSet1
                            'search equivalence search
                            Dim aStatus As String = search(tablename, searchtype, row.Item("equivalence"))
                        Next
                    End If
                End If
            End If
            Return "Ok."
        Catch ex As Exception
            Return "Error search process: " & ex.Message
        Finally
            searchDepth = searchDepth - 1
        End Try

    End Function

    ''' <summary>
    ''' Adds a keyword/equivalence pair that search consults when a lookup finds nothing. Both
    ''' columns form the primary key, so inserting the same pair again rewrites the same row.
    ''' </summary>
    Public Function insertEquivalence(keyword As String, equivalence As String) As String
        Try
            webmi.Reset()
            webmi.CreateInsert("equivalences")
            webmi.AddField("keyword", keyword, False)
            webmi.AddField("equivalence", equivalence, False)
            webmi.CreateQuery()
            webmi.ExecuteRows(webmi.SQL)

            Return "Ok."
        Catch ex As Exception
            Return "Error:" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Procedure that register the info the info of text to search
    ''' </summary>
    ''' <returns></returns>
    Public Function saveSearches(keyspace As String, searchtable As String, searchtype As String, datatofind As String, textToUser As String, text1 As String, text2 As String, numeric1 As Decimal, numeric2 As Decimal) As String

        Dim result As String = "Ok."
        Try

            ' Reading Length throws if no tokenizing ran and the buffer is still Nothing. The
            ' Catch reports that as an error.
            Console.WriteLine("Insert:" & arrayOfSearchConvinations.Length)
            Dim n As Integer = 0
            Dim accumulateInsert As New StringBuilder
            For i As Integer = 0 To arrayOfSearchConvinations.Length() - 1

                If String.IsNullOrEmpty(arrayOfSearchConvinations(i)) Then Continue For


                ' A separate builder per token only produces the statement text. Execution goes
                ' through the shared webmi session in batches.
                Dim mywebmi As New webmi
                mywebmi.Reset()


                ' Trimmed, lowercased names match what the four-argument initSearchTables creates.
                mywebmi.CreateInsert(keyspace.Trim.ToLower & "." & searchtable.Trim.ToLower)
                mywebmi.AddField("searchtype", searchtype, False)
                mywebmi.AddField("hashkey", GetHash(arrayOfSearchConvinations(i)), False)
                mywebmi.AddField("weight", 0)
                mywebmi.AddField("datatofind", datatofind, False)
                mywebmi.AddField("textdata", arrayOfSearchConvinations(i), False)
                mywebmi.AddField("texttouser", textToUser, False)
                ' created receives the CQL expression toTimestamp(now()) with the flag set to
                ' True, while the text values use False.
                mywebmi.AddField("created", "toTimestamp(now())", True)
                mywebmi.AddField("text1", text1, False)
                mywebmi.AddField("text2", text2, False)
                mywebmi.AddField("numeric1", numeric1)
                mywebmi.AddField("numeric2", numeric2)
                mywebmi.CreateQuery()
                accumulateInsert.AppendLine(mywebmi.SQL)
                n = n + 1
                ' Statements are sent every 10000 inserts. For example, 25000 tokens go out as
                ' batches of 10000, 10000 and then 5000 after the loop. If a batch fails, the
                ' method returns, and batches already applied stay written.
                If n = 10000 Then
                    Dim result2 As String = webmi.Execute("BEGIN BATCH" & vbCrLf & accumulateInsert.ToString & "APPLY BATCH")
                    If result2 <> "Ok." Then Return "Error saving string search: " & result2
                    accumulateInsert = New StringBuilder
                    n = 0
                End If

            Next
            ' Sends the remainder smaller than 10000 that the loop left unsent.
            If accumulateInsert.Length > 0 Then
                Dim result2 As String = webmi.Execute("BEGIN BATCH" & vbCrLf & accumulateInsert.ToString & "APPLY BATCH")
                If result2 <> "Ok." Then Return "Error saving string search: " & result2
                accumulateInsert = New StringBuilder
                n = 0
            End If

        Catch ex As Exception
            Return "Error saving string search: " & ex.ToString()
        End Try
        Return "Ok."

    End Function
    ''' <summary>
    ''' Process text in order to compile search tokens
    ''' </summary>
    ''' <param name="textData">Text to be processed</param>
    ''' <param name="nSearch">Number of words to be tokenizer</param>
    ''' <returns></returns>
    Public Function processTextData(ByVal textData As String, ByVal nSearch As Integer) As String
        Try

            ' Splits on spaces before normalization. Stop words and plural forms therefore still
            ' count toward nSearch.
            Dim textTokens() As String = textData.Split(" ")
            Dim allConvinations As New System.Collections.Generic.List(Of String)
            Dim currentN As Integer = 0
            Dim textToSearch As String = ""
            For Each myToken As String In textTokens
                If String.IsNullOrEmpty(myToken) Then Continue For
                currentN = currentN + 1
                textToSearch = textToSearch & myToken & " "
                ' Every nSearch non-empty words form one group that is expanded on its own, which
                ' keeps the cubic growth of combinations bounded. Seven words with nSearch 3 give
                ' groups of 3, 3 and 1. With nSearch 0 or below, this never matches, and all words
                ' become the final group.
                If currentN = nSearch Then
                    searchToolConvinations(textToSearch)
                    allConvinations.AddRange(arrayOfSearchConvinations)
                    textToSearch = ""
                    currentN = 0
                End If
            Next
            ' Expands the last group, which is shorter than nSearch.
            If Not String.IsNullOrEmpty(textToSearch) Then
                searchToolConvinations(textToSearch)
                allConvinations.AddRange(arrayOfSearchConvinations)
            End If
            arrayOfSearchConvinations = allConvinations.ToArray()


            Return "Ok."
        Catch ex As Exception
            Return ("Error: " & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Procedure used for separate words, every word is processed in linguistic sense.
    ''' </summary>
    ''' <param name="frase"></param>
    Public Sub wordSeparation(frase As Object)
        ' Both arrays are reset without Preserve, so earlier tokens are discarded. Empty input
        ' returns with one empty slot.
        ReDim arrayOfSearchConvinations(0)
        ReDim arrayOfData(0)
        Dim position As Integer = 0

        If String.IsNullOrEmpty(frase) Then Return
        Dim subtexts() As String = frase.Split(" ")

        ' Only words and their forms without a trailing s are produced, with no combinations. "las
        ' casas rojas" gives las, la, casas, casa, rojas, roja, because the leading "las" is not
        ' padded by spaces.
        frase = PrepareText(frase)
        subtexts = frase.Split(" ")
        For Each subtext As String In subtexts
            If Not String.IsNullOrEmpty(subtext) Then
                ReDim Preserve arrayOfSearchConvinations(position)
                arrayOfSearchConvinations(position) = subtext
                position = position + 1


                If subtext.Length() < 1 Then Continue For
                ' A crude plural fold: a word ending in s is also added without it, so singular
                ' and plural searches both match.
                If subtext.Substring(subtext.Length() - 1, 1) = "s" Then
                    ReDim Preserve arrayOfSearchConvinations(position)
                    arrayOfSearchConvinations(position) = subtext.Substring(0, subtext.Length() - 1)
                    position = position + 1
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' Returns a reversed copy, or Nothing for an empty array. Since createConvinations keeps
    ''' order, reversing yields the opposite orders: ["a","b","c"] gives "c,b", "c,b,a", "c,a",
    ''' "b,a".
    ''' </summary>
    Private Function reverseArray(aData() As String) As String()
        Dim reverseData() As String
        Dim position As Integer = 0
        For i As Integer = aData.Length() - 1 To 0 Step -1
            ReDim Preserve reverseData(position)
            reverseData(position) = aData(i)
            position = position + 1
        Next

        Return reverseData
    End Function
    ''' <summary>
    ''' Procedure used for separate words in different convinations for generate a tree of possible convinations
    ''' </summary>
    ''' <param name="frase"></param>
    Public Sub searchToolConvinations(frase As String)
        ' Preserve keeps the previous first entry. It is overwritten once a non-empty word is
        ' found, but an empty frase returns with it still in place. arrayOfData is shrunk to one
        ' slot as well.
        ReDim Preserve arrayOfSearchConvinations(0)
        ReDim Preserve arrayOfData(0)
        Dim position As Integer = 0

        If String.IsNullOrEmpty(frase) Then Return
        Dim subtexts() As String = frase.Split(" ")

        ' Tokens are built in this order: single words with their s-less forms, forward
        ' combinations, reverse combinations, then combinations of the s-less words.
        frase = PrepareText(frase)
        subtexts = frase.Split(" ")

        'normal input:
        For Each subtext As String In subtexts
            If Not String.IsNullOrEmpty(subtext) Then
                ReDim Preserve arrayOfSearchConvinations(position)
                arrayOfSearchConvinations(position) = subtext
                position = position + 1


                If subtext.Length() < 1 Then Continue For
                If subtext.Substring(subtext.Length() - 1, 1) = "s" Then
                    ReDim Preserve arrayOfSearchConvinations(position)
                    arrayOfSearchConvinations(position) = subtext.Substring(0, subtext.Length() - 1)
                    position = position + 1
                End If

            End If

        Next

        ' Splitting may leave empty strings, for example from a trailing space. createConvinations
        ' skips them.
        Dim convinations() As String = createConvinations(subtexts)

        If convinations IsNot Nothing Then

            For Each convination As String In convinations
                ReDim Preserve arrayOfSearchConvinations(position)
                arrayOfSearchConvinations(position) = convination
                position = position + 1
            Next
        End If

        'Using reverse convinations:

        subtexts = reverseArray(subtexts)

        ' Reverse combinations longer than 10 words are dropped, while forward ones have no limit.
        Dim reverseConvinations() As String = createConvinations(subtexts)
        If reverseConvinations IsNot Nothing Then
            For Each convination As String In reverseConvinations
                If convination.Split(",").Length() > 10 Then Continue For
                ReDim Preserve arrayOfSearchConvinations(position)
                arrayOfSearchConvinations(position) = convination

                position = position + 1
            Next


            'treat all words as singles:
            subtexts = frase.Split(" ")
            ' This singular pass sits inside the reverse branch, so it runs only when there are at
            ' least two non-empty words. Its combinations are capped at 5 words.
            Dim changes As Boolean = False
            For i = 0 To subtexts.Length() - 1
                If subtexts(i).Length() < 1 Then Continue For
                If subtexts(i).Substring(subtexts(i).Length() - 1, 1) = "s" Then
                    subtexts(i) = subtexts(i).Substring(0, subtexts(i).Length() - 1)
                    changes = True
                End If
            Next

            If changes = True Then
                convinations = createConvinations(subtexts)
                For Each convination As String In convinations
                    ' Only words that ended in s change here. Combinations that equal forward ones
                    ' already added are added again.
                    If convination.Split(",").Length() > 5 Then Continue For
                    ReDim Preserve arrayOfSearchConvinations(position)
                    arrayOfSearchConvinations(position) = convination
                    position = position + 1
                Next
            End If

        End If


    End Sub


    ''' <summary>
    ''' Procedure used for separate words in different convinations for generate a tree of possible convinations
    ''' </summary>
    ''' <param name="frase"></param>
    Public Sub analisisToolConvinations(frase As String)
        ' Produces the same token sequence as searchToolConvinations, but without the 10-word and
        ' 5-word limits, so long phrases yield far more tokens.
        ReDim Preserve arrayOfSearchConvinations(0)
        ReDim Preserve arrayOfData(0)
        Dim position As Integer = 0

        If String.IsNullOrEmpty(frase) Then Return
        Dim subtexts() As String = frase.Split(" ")

        frase = PrepareText(frase)

        subtexts = frase.Split(" ")


        For Each subtext As String In subtexts
            If Not String.IsNullOrEmpty(subtext) Then
                ReDim Preserve arrayOfSearchConvinations(position)
                arrayOfSearchConvinations(position) = subtext
                position = position + 1

                If subtext.Length() < 1 Then Continue For
                If subtext.Substring(subtext.Length() - 1, 1) = "s" Then
                    ReDim Preserve arrayOfSearchConvinations(position)
                    arrayOfSearchConvinations(position) = subtext.Substring(0, subtext.Length() - 1)
                    position = position + 1
                End If

            End If
        Next

        Dim convinations() As String = createConvinations(subtexts)

        If convinations IsNot Nothing Then

            For Each convination As String In convinations
                ReDim Preserve arrayOfSearchConvinations(position)
                arrayOfSearchConvinations(position) = convination
                position = position + 1
            Next
        End If

        'Using reverse convinations:

        subtexts = reverseArray(subtexts)

        Dim reverseConvinations() As String = createConvinations(subtexts)
        If reverseConvinations IsNot Nothing Then
            For Each convination As String In reverseConvinations
                ReDim Preserve arrayOfSearchConvinations(position)
                arrayOfSearchConvinations(position) = convination
                position = position + 1
            Next


            'treat all words as singles:
            subtexts = frase.Split(" ")
            Dim changes As Boolean = False
            For i = 0 To subtexts.Length() - 1
                If subtexts(i).Length() < 1 Then Continue For
                If subtexts(i).Substring(subtexts(i).Length() - 1, 1) = "s" Then
                    subtexts(i) = subtexts(i).Substring(0, subtexts(i).Length() - 1)
                    changes = True
                End If
            Next

            If changes = True Then
                convinations = createConvinations(subtexts)
                For Each convination As String In convinations
                    ReDim Preserve arrayOfSearchConvinations(position)
                    arrayOfSearchConvinations(position) = convination
                    position = position + 1
                Next
            End If

        End If


    End Sub


    ''' <summary>
    ''' Procedure for init important tables for production , be carefull!
    ''' </summary>
    ''' <param name="keyspace">Workspace to be created</param>
    ''' <param name="searchtable">Identifier of unique type table for to define schema</param>
    ''' <param name="StringKey">Connection key authorized by administrator for enter</param>
    Public Function initSearchTables(keyspace As String, searchtable As String, StringKey As String, server As String) As String
        Try

            ' Replaces any earlier session. Later calls use this new connection.
            webmi = New webmi
            Dim AStatus As String = ""
            AStatus = webmi.startConnection(StringKey, server)
            If AStatus <> "Ok." Then Return AStatus

            Dim result = ""
            ' The keyspace is created with NetworkTopologyStrategy and 3 replicas in the named
            ' data center. IF NOT EXISTS makes repeated runs harmless.
            result = webmi.Execute("CREATE KEYSPACE IF NOT EXISTS " & keyspace.Trim.ToLower() & " WITH REPLICATION = { 'class' : 'NetworkTopologyStrategy', 'datacenter1' : 3 };")
            If result <> "Ok." Then Return "Error on create workspace: " & result


            If result <> "Ok." Then Return "Error on change workspace: " & result

            ' searchtype is the partition key and hashkey the first clustering column, which is
            ' what lets search filter on both. Rows with equal searchtype, hashkey, datatofind and
            ' weight (always 0 from saveSearches) overwrite each other.
            result = webmi.Execute("CREATE TABLE IF NOT EXISTS " & keyspace.Trim.ToLower() & "." & searchtable.Trim().ToLower() & " (searchtype text, hashkey text, datatofind text, textdata text, created Timestamp, uses bigint, weight bigint, texttouser text, text1 text, text2 text, numeric1 decimal, numeric2 decimal, PRIMARY KEY( searchtype, hashkey, datatofind, weight ) );")
            If result <> "Ok." Then Return "Error on create table searches: " & result


            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Function initSearchTables() As String
        Try
            ' This overload uses the existing session, so initSearches or the other overload must
            ' run first.
            Dim result As String = ""
            result = webmi.Execute("CREATE KEYSPACE IF NOT EXISTS searches WITH REPLICATION = { 'class' : 'NetworkTopologyStrategy', 'datacenter1' : 3 };")
            If result <> "Ok." Then Return "Error on create workspace: " & result

            result = webmi.Execute("USE searches;")
            If result <> "Ok." Then Return "Error on change workspace: " & result

            result = webmi.Execute("CREATE TABLE IF NOT EXISTS searches (searchtype text, hashkey text, datatofind text, textdata text, created Timestamp, uses bigint, weight bigint, texttouser text, text1 text, text2 text, numeric1 decimal, numeric2 decimal, PRIMARY KEY( searchtype, hashkey, datatofind, weight ) );")
            If result <> "Ok." Then Return "Error on create table searches: " & result

            ' Keyed by clave alone. None of the methods here read it.
            result = webmi.Execute("CREATE TABLE IF NOT EXISTS productossat (clave text, descripcion text, fechaInicioVigencia text, fechaFinVigencia text, incluirIVATraslado text, incluirIEPSTraslado text, tipo text, division text, grupo text, clase text, tipoDescripcion text, divisionDescripcion text, grupoDescripcion text, claseDescripcion text, created Timestamp, PRIMARY KEY( clave ) );")
            If result <> "Ok." Then Return "Error on create table productossat: " & result

            ' keyword is the partition key, which is why search can look up equivalences by
            ' keyword alone.
            result = webmi.Execute("CREATE TABLE IF NOT EXISTS equivalences (keyword text, equivalence text, PRIMARY KEY(keyword, equivalence) )")
            If result <> "Ok." Then Return "Error on create table equivalences: " & result

            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    Public Sub initTables()

        Dim sqlTool As New SQLServerToolsV20
        sqlTool.SetConnection(ConnectionString)
        ' Both tables are dropped before they are recreated, so all stored counts are lost.
        sqlTool.SQLExec("DROP TABLE [" & nameOfDataTable & "]")
        sqlTool.SQLExec("DROP TABLE [" & nameOfDataTable & "2]")


        ' Schema of the table that createElements fills: a hash key, the grouping key, the
        ' combination text, the counter and ten numeric totals.
        sqlTool.SQLExec("CREATE TABLE [" & nameOfDataTable & "] (masterkey NVARCHAR(100), secondarykey NVARCHAR(100), description1 NVARCHAR(MAX), description2 NVARCHAR(MAX), ocurrencyes INT, totals1 FLOAT, totals2 FLOAT, totals3 FLOAT, totals4 FLOAT, totals5 FLOAT, totals6 FLOAT, totals7 FLOAT, totals8 FLOAT, totals9 FLOAT, totals10 FLOAT ) ")

        sqlTool.SQLExec("CREATE INDEX [index_" & nameOfDataTable.Trim.ToLower() & "_key] ON " & nameOfDataTable & " (masterkey)")
        sqlTool.SQLExec("CREATE INDEX [index_" & nameOfDataTable.Trim.ToLower() & "_key2] ON " & nameOfDataTable & " (secondarykey)")
        sqlTool.SQLExec("CREATE INDEX [index_" & nameOfDataTable.Trim.ToLower() & "_ocurrencyes] ON " & nameOfDataTable & " (ocurrencyes)")

        ' Per-grouping-key counts, indexed on the pair that createElements queries.
        sqlTool.SQLExec("CREATE TABLE [" & nameOfDataTable & "2] (masterkey NVARCHAR(100), secondarykey NVARCHAR(100), description1 NVARCHAR(MAX), description2 NVARCHAR(MAX), ocurrencyes INT ) ")
        sqlTool.SQLExec("CREATE INDEX [index_" & nameOfDataTable.Trim.ToLower() & "_key2] ON " & nameOfDataTable & "2 (masterkey, secondarykey)")
        sqlTool.SQLExec("CREATE INDEX [index_" & nameOfDataTable.Trim.ToLower() & "_key3] ON " & nameOfDataTable & "2 (secondarykey)")


    End Sub

    Public Function GetHash(ByVal theInput As String) As String

        ' MD5 over the UTF-8 bytes: the same text always gives the same key, and order matters, so
        ' "a,b" and "b,a" differ.
        Using hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()    ' create hash object

            ' Convert to byte array and get hash
            Dim dbytes() As Byte = hasher.ComputeHash(System.Text.Encoding.UTF8.GetBytes(theInput))

            ' sb to create string from bytes
            Dim sBuilder As New System.Text.StringBuilder()

            ' convert byte data to hex string
            For n As Integer = 0 To dbytes.Length - 1
                ' "X2" writes each byte as two uppercase hex digits, so 16 bytes become a
                ' 32-character key that fits masterkey's NVARCHAR(100).
                sBuilder.Append(dbytes(n).ToString("X2"))
            Next n

            Return sBuilder.ToString()
        End Using

    End Function
End Class
