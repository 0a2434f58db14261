Imports Xunit

''' <summary>
''' 006's Cassandra jobs (webmi, detectPatternsInData, indagandis, FenriBexCLOUD) on the driver
''' stand-in, which keeps the cluster of 127.0.0.1 in a SQLite file. The access key the code asks
''' for is not at hand: each test shows the refusal, then begins behind the check, connected the
''' way restartConnection reconnects to the servers of an earlier startConnection.
''' </summary>
Public Class CassandraTests

    ''' <summary>
    ''' xUnit builds a new class instance for each Fact, so every test gets its own keyspace name.
    ''' The name is "k" followed by the 32 hex digits of a GUID, which makes it start with a letter
    ''' as an unquoted CQL identifier must.
    ''' </summary>
    Private ReadOnly ks As String = "k" & Guid.NewGuid().ToString("N")

    ''' <summary>
    ''' Returns a webmi with an open session. startConnection with the key "otra" must be refused
    ''' first. Then server is set and restartConnection opens the session without asking for the
    ''' key. The three steps must run in this order, because restartConnection reads its target from
    ''' server.
    ''' </summary>
    Private Function Conectado() As SolbeTra.webmi
        Dim w As New SolbeTra.webmi
        Assert.Equal("Error: Access not authorized", w.startConnection("otra", "127.0.0.1"))
        ' Host and port together, the form restartConnection connects to.
        w.server = "127.0.0.1:9042"
        Assert.Equal("Ok.", w.restartConnection())
        Return w
    End Function

    <Fact>
    Public Sub WebmiEjecutaCqlYArmaInserts()
        Dim w = Conectado()
        ' The keyspace must exist before the table, because the table name is qualified with it.
        Assert.Equal("Ok.", w.Execute("CREATE KEYSPACE " & ks & " WITH REPLICATION = { 'class' : 'SimpleStrategy', 'replication_factor' : 1 };"))
        Assert.Equal("Ok.", w.Execute("CREATE TABLE " & ks & ".clientes (rfc text, nombre text, saldo decimal, PRIMARY KEY(rfc))"))
        ' CreateInsert names the target table, each AddField queues one column and its value, and
        ' CreateQuery composes the statement into w.SQL for Execute.
        w.CreateInsert(ks & ".clientes")
        w.AddField("rfc", "AAA010101AAA", False)
        w.AddField("nombre", "O'Hara", False)
        w.AddField("saldo", 10.5D)
        w.CreateQuery()
        Assert.Equal("Ok.", w.Execute(w.SQL))
        ' Single throws unless exactly one row comes back, so it also proves that the insert ran
        ' once.
        Dim r As Cassandra.Row = w.ExecuteRows("SELECT * FROM " & ks & ".clientes").Single()
        Assert.Equal("O'Hara", r("nombre"))
        Assert.Equal(10.5D, r("saldo"))
        ' A missing table gives back a string starting with "Error: " instead of throwing.
        Assert.StartsWith("Error: ", w.Execute("SELECT * FROM " & ks & ".noexiste"))
        w.closeConnection()
    End Sub

    <Fact>
    Public Sub LaBusquedaHallaLoGuardadoPorSusPalabras()
        Dim d As New SolbeTra.detectPatternsInData
        ' The same key is refused here, so the search object is given the already connected webmi
        ' instead.
        Assert.Equal("Error: Access not authorized", d.initSearches("searches", "otra", "127.0.0.1"))
        d.webmi = Conectado()
        Assert.Equal("Ok.", d.initSearchTables())
        ' The text becomes the combination "tornillo,acero,inoxidable": it is lower-cased, "de" is
        ' dropped and "Tornillos" is reduced to "tornillo".
        Assert.Equal("Ok.", d.processTextData("Tornillos de acero inoxidable"))
        Assert.Contains("tornillo,acero,inoxidable", d.arrayOfSearchConvinations)
        Assert.Equal("Ok.", d.saveSearches("searches", "searches", ks, "SKU-1", "Tornillo inoxidable", "", "", 1, 0))
        ' This query differs in case and punctuation from what was stored, yet it finds the row,
        ' so search normalises its input the same way processTextData does.
        Assert.Equal("Ok.", d.search("searches", ks, "¿acero INOXIDABLE?"))
        Assert.Equal("Tornillo inoxidable", d.searchResults.Rows(0)("texttouser"))
        ' A word the index does not hold is looked up by its equivalence.
        Assert.Equal("Ok.", d.insertEquivalence("inox" & ks, "inoxidable"))
        ' Cleared so that Rows(0) below can only come from the next search.
        d.searchResults = Nothing
        Assert.Equal("Ok.", d.search("searches", ks, "inox" & ks))
        Assert.Equal("SKU-1", d.searchResults.Rows(0)("datatofind"))
        ' Two words that stand for each other end the search instead of recursing forever.
        Assert.Equal("Ok.", d.insertEquivalence("a" & ks, "b" & ks))
        Assert.Equal("Ok.", d.insertEquivalence("b" & ks, "a" & ks))
        d.searchResults = Nothing
        Assert.Equal("Ok.", d.search("searches", ks, "a" & ks))
        ' The loop between a and b ends with an empty table instead of an exception or a hang.
        Assert.Equal(0, d.searchResults.Rows.Count)
    End Sub

    <Fact>
    Public Sub IndagandisGuardaYBorraCombinaciones()
        Dim i As New SolbeTra.indagandis
        ' The fourth argument, 1, is passed as shown. The call is refused, so the keyspace and
        ' tables are created by hand below.
        Assert.Equal("Error: Access not authorized", i.initSearchTables(ks, "otra", "127.0.0.1", 1))
        i.webmi = Conectado()
        ' Set by hand because initSearchTables never got past its check.
        i.keySpace = ks
        ' The keyspace and tables that initSearchTables creates behind the check.
        i.webmi.Execute("CREATE KEYSPACE " & ks & " WITH REPLICATION = { 'class' : 'SimpleStrategy', 'replication_factor' : 1 };")
        i.webmi.Execute("CREATE TABLE " & ks & ".searches (nombreDeBusqueda text, hashkey text, textdata text, created Timestamp, PRIMARY KEY( nombreDeBusqueda, hashkey ) );")
        i.webmi.Execute("CREATE TABLE " & ks & ".searchesdetail (hashkey text, hashkeyresult text, result1 text, result2 text, result3 text, used bigint, lastused Timestamp, weight bigint, promotion bigint, duration text, created Timestamp, PRIMARY KEY( hashkey, hashkeyresult ) );")
        ' The detail key becomes "suc1,martillo,uña": the branch first, then the words with "de"
        ' dropped. hashkeyresult joins "SKU-9" and "A" with a comma.
        Assert.Equal("Ok.", i.insertarEnBusquedas("productos", "martillo de uña", "SKU-9", "A", "suc1", 2, "Martillo"))
        Dim r As Cassandra.Row = i.webmi.ExecuteRows("SELECT * FROM " & ks & ".searchesdetail WHERE hashkey = 'suc1,martillo,uña'").Single()
        Assert.Equal("SKU-9,A", r("hashkeyresult"))
        ' Same arguments as the insert, so the delete rebuilds the same keys and leaves the detail
        ' table empty.
        Assert.Equal("Ok.", i.borrarEnBusquedas("productos", "martillo de uña", "SKU-9", "A", "suc1", 2, "Martillo"))
        Assert.Empty(i.webmi.ExecuteRows("SELECT * FROM " & ks & ".searchesdetail"))
    End Sub

    <Fact>
    Public Sub FenriBexCloudInsertaYActualiza()
        Dim c As New SolbeTra.FenriBexCLOUD("cassandra", "clave", ks, {"127.0.0.1"})
        ' The keyspace does not exist yet, so the constructor records an error in Message.
        Assert.StartsWith("Error: ", c.Message)
        ' With Nothing as the keyspace, the connection opens without one, so CREATE KEYSPACE can
        ' run.
        c = New SolbeTra.FenriBexCLOUD("cassandra", "clave", Nothing, {"127.0.0.1"})
        c.Exec("CREATE KEYSPACE " & ks & " WITH REPLICATION = { 'class' : 'SimpleStrategy', 'replication_factor' : 1 }")
        c = New SolbeTra.FenriBexCLOUD("cassandra", "clave", ks, {"127.0.0.1"})
        Assert.Equal("Ok.", c.Message)
        ' The unqualified name resolves inside the keyspace given to the constructor.
        c.Exec("CREATE TABLE ventas (folio text, total decimal, PRIMARY KEY(folio))")
        c.CreateInsert("ventas")
        c.AddField("folio", "F-1")
        c.AddField("total", 10.5D)
        ' CreateQuery returns the statement text, which Exec then runs.
        c.Exec(c.CreateQuery())
        ' Reset clears the insert's queued fields, so the update sets only total.
        c.Reset()
        ' The second argument is the WHERE condition of the update.
        c.CreateUpdate("ventas", "folio = 'F-1'")
        c.AddField("total", 12.25D)
        c.Exec(c.CreateQuery())
        Assert.Equal("Ok.", c.Message)
        ' For a SELECT, Exec returns rows, here the updated total of 12.25.
        Assert.Equal(12.25D, c.Exec("SELECT total FROM ventas WHERE folio = 'F-1'").Single()("total"))
        c.Dispose()
    End Sub

End Class
