Imports System.IO
Imports Xunit

''' <summary>
''' 006's jobs that need no outside server: the SQL text builders, the connection-string cleaner,
''' the number and date helpers, SQLiteTools on a SQLite file and the session parameters file.
''' </summary>
Public Class SolbeTraTests

    <Fact>
    Public Sub SQLServerToolsArmaInsertYUpdateDeSQLServer()
        Dim t As New SolbeTra.SQLServerToolsV20
        t.CreateInsert("Clientes")
        t.AddField("Nombre", "O'Neil")
        t.AddField("Alta", New Date(2024, 3, 5))
        t.AddField("Saldo", 12.5)
        t.AddField("Visitas", 3)
        ' Table and field names are lower-cased, the quote is doubled, the date becomes
        ' '20240305', and numbers are written bare with a dot as the decimal separator.
        Assert.Equal("INSERT INTO  clientes  ( nombre, alta, saldo, visitas) VALUES ('O''Neil','20240305',12.5,3);", t.CreateQuery())

        t.Reset()
        t.CreateUpdate("Clientes", "id = 7")
        t.AddField("Nombre", "Ana")
        ' Double spaces are collapsed first, so the check does not depend on the builder's
        ' spacing.
        Assert.Equal("UPDATE clientes SET nombre = 'Ana' WHERE id = 7;", t.getSQL().Replace("  ", " "))
    End Sub

    <Fact>
    Public Sub SQLiteBuilderEscribeFechasDeSQLite()
        Dim b As New CFDI33.SQLiteBuilder
        b.CreateInsert("ventas")
        b.AddField("fecha", New Date(2024, 3, 5))
        b.AddField("total", 100.25)
        Dim sql As String = b.CreateQuery()
        ' Unlike SQLServerToolsV20, which writes '20240305', this builder writes dates as
        ' 'yyyy-MM-dd'.
        Assert.Contains("'2024-03-05'", sql)
        Assert.Contains("100.25", sql)
    End Sub

    <Fact>
    Public Sub SQLNetConnectionQuitaLasClavesDeOleDb()
        Dim t As New SolbeTra.SQLServerToolsV20
        ' Provider, Auto Translate and Use Encryption for Data are removed; the other keys keep
        ' their order and trailing semicolons.
        Assert.Equal("Data Source=srv;Initial Catalog=pos;User ID=sa;",
                     t.SQLNetConnection("Provider=SQLOLEDB.1;Data Source=srv;Initial Catalog=pos;Auto Translate=True;User ID=sa;Use Encryption for Data=False;"))
    End Sub

    <Fact>
    Public Sub GlobalFunctionsConviertenNumerosYFechas()
        Dim g As New SolbeTra.GlobalFunctions
        ' Text that is not a number gives 0 rather than an error.
        Assert.Equal(0D, g.Val2("abc"))
        Assert.Equal("1234.5", g.FormatoDecimal(1234.5D))
        ' The time part is dropped, so "2024-03-05 10:00" gives midnight of that day.
        Assert.Equal(New Date(2024, 3, 5), g.String2Date("2024-03-05 10:00"))
    End Sub

    <Fact>
    Public Sub SQLiteToolsGuardaYLeeUnArchivo()
        Dim archivo = Path.Combine(Carpeta(), "datos.db")
        ' Deleting the file first means CREATE TABLE always starts on an empty file.
        If File.Exists(archivo) Then File.Delete(archivo)
        Dim t As New SolbeTra.SQLiteTools
        t.SetConnection("Data Source=" & archivo & ";Version=3;New=True;BinaryGUID=False")
        Assert.Equal("Ok.", t.Execute("CREATE TABLE act (id INTEGER, nombre TEXT)"))
        t.CreateInsert("act")
        t.AddField("id", 1)
        t.AddField("nombre", "O'Neil")
        Assert.Equal("Ok.", t.Exec())
        ' A failing statement returns text starting with "Error:" instead of throwing.
        Assert.StartsWith("Error:", t.SQLExec("INSERT INTO nada VALUES (1)"))
        Dim dt = t.SQLTable("SELECT nombre FROM act WHERE id = 1")
        Assert.Equal("O'Neil", dt.Rows(0)(0))
    End Sub

    <Fact>
    Public Sub LosParametrosSeGuardanYSeBorranEnElMismoArchivo()
        Dim g As New SolbeTra.SolbeTra
        g.AppPath = Carpeta()
        ' salvaParametros writes configuracion/galviren.xml under the given path, and
        ' deleteParametersFile removes that same file.
        Dim archivo = Path.Combine(g.AppPath, "configuracion", "galviren.xml")
        Assert.Equal("Ok.", g.salvaParametros(g.AppPath))
        Assert.True(File.Exists(archivo))
        Assert.Equal("Ok.", g.deleteParametersFile())
        Assert.False(File.Exists(archivo))
    End Sub

End Class
