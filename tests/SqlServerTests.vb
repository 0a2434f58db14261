Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Xunit

''' <summary>The SQL Server stand-in that .ci/run starts on this machine.</summary>
Public Module Servidor
    ''' <summary>A new, empty database of its own on the stand-in.</summary>
    Public Function Conexion() As String
        ' A random catalog name gives each caller its own database; a "t" followed by 32 hex
        ' digits keeps it a valid identifier.
        Return "Data Source=127.0.0.1,1433;Initial Catalog=t" & Guid.NewGuid().ToString("N") & ";User ID=sa;Password=sa;"
    End Function
End Module

''' <summary>
''' 006's SQL Server jobs on the stand-in (stubs/SqlServer): SQLServerToolsV20 as the host calls it,
''' GlobalFunctions, the report query, the pattern tables and insertOnCp.
''' </summary>
Public Class SqlServerTests

    <Fact>
    Public Sub SQLServerToolsGuardaYLeeEnElServidor()
        Dim t As New SolbeTra.SQLServerToolsV20
        t.SetConnection(Conexion())
        Assert.Equal("Ok.", t.TestConnection())
        Assert.Equal("Ok.", t.Execute("CREATE TABLE clientes (id INT IDENTITY(1,1) PRIMARY KEY, nombre NVARCHAR(50), saldo FLOAT, alta DATETIME)"))
        t.CreateInsert("clientes")
        t.AddField("nombre", "O'Neil")
        t.AddField("saldo", 12.5)
        t.AddField("alta", New Date(2024, 3, 5))
        Assert.Equal("Ok.", t.Exec())
        t.Reset()
        t.CreateInsert("clientes")
        t.AddField("nombre", "Ana")
        ' SQLExec_id returns "Ok." followed by the new identity, which is 2 for the second row.
        Assert.Equal("Ok.2", t.SQLExec_id(t.getSQL()))
        t.Reset()
        t.CreateUpdate("clientes", "id = 2")
        t.AddField("saldo", 3)
        Assert.Equal("Ok.", t.SQLExec(t.getSQL()))

        Dim dt As DataTable = t.SQLTable("SELECT * FROM clientes ORDER BY id")
        Assert.Equal("O'Neil", dt.Rows(0)("nombre"))
        ' The date written as '20240305' reads back as the same date at midnight.
        Assert.Equal(New Date(2024, 3, 5), dt.Rows(0)("alta"))
        ' An integer 3 stored in a FLOAT column comes back as the Double 3.0.
        Assert.Equal(3.0, dt.Rows(1)("saldo"))
        Dim rs As ADOR.Recordset = t.CreaRecordSet("SELECT nombre, saldo FROM clientes ORDER BY id", t.ConnectionString())
        Assert.Equal(2, rs.RecordCount)
        Assert.Equal("O'Neil", rs.Fields(0).Value)
    End Sub

    <Fact>
    Public Sub SQLServerToolsDevuelveLosErroresComoTexto()
        Dim t As New SolbeTra.SQLServerToolsV20
        t.SetConnection(Conexion())
        ' Execute and SQLExec return errors as text and Execute_id returns text without "Ok.", but
        ' SQLTable lets the SqlException through.
        Assert.NotEqual("Ok.", t.Execute("DELETE FROM nada"))
        Assert.StartsWith("Error:System.Data.SqlClient.SqlException", t.SQLExec("DELETE FROM nada"))
        Assert.DoesNotContain("Ok.", t.Execute_id("INSERT INTO nada VALUES (1)"))
        Assert.Throws(Of SqlClient.SqlException)(Function() t.SQLTable("SELECT * FROM nada"))
        ' Port 1 with a two-second timeout makes the connection fail quickly.
        t.SetConnection("Data Source=127.0.0.1,1;Connect Timeout=2;")
        Assert.NotEqual("Ok.", t.TestConnection())
    End Sub

    <Fact>
    Public Sub GlobalFunctionsEjecutaYConsulta()
        Dim g As New SolbeTra.GlobalFunctions
        Dim cn As String = Conexion()
        ' GlobalFunctions takes the connection string on each call instead of holding one.
        Assert.Equal("Ok.", g.ExecSQL("CREATE TABLE cajas (caja NVARCHAR(10))", cn))
        Assert.Equal("Ok.", g.ExecSQL("INSERT INTO cajas VALUES ('caja1')", cn))
        Assert.Equal("caja1", g.SQLTable("SELECT caja FROM cajas", cn).Rows(0)(0))
        Assert.NotEqual("Ok.", g.ExecSQL("INSERT INTO nada VALUES (1)", cn))
    End Sub

    <Fact>
    Public Sub ReportQueryPasaLaConsultaAlReporte()
        Dim cn As String = Conexion()
        ' The table and its one row (7, 12.5) are created in a single batch, and the result is not
        ' checked.
        Call New SolbeTra.GlobalFunctions().ExecSQL("CREATE TABLE ventas (folio INT, total MONEY); INSERT INTO ventas VALUES (7, 12.5)", cn)
        Dim r As New CFDI33.ReportesCLOUDV20
        ' The connection string carries the OLE DB Provider key in front, and the call still
        ' succeeds.
        Assert.Equal("Ok.", r.ReportQuery("ventas", "SELECT * FROM ventas", "Provider=SQLOLEDB.1;" & cn))
        ' A name already queried is refused until limpiaDatos.
        Assert.NotEqual("Ok.", r.ReportQuery("ventas", "SELECT * FROM ventas", cn))
        Dim pdf As String = IO.Path.Combine(Carpeta(), "ventas.pdf")
        ' The PDF is exported without loading any template first.
        Assert.Equal("Ok.", r.ExportToPDF(pdf))
        Assert.True(IO.File.Exists(pdf))
    End Sub

    <Fact>
    Public Sub LosPatronesCuentanSusCombinaciones()
        Dim d As New SolbeTra.detectPatternsInData({"pan", "leche"}, Conexion(), "patrones", "caja1")
        d.initTables()
        ' createElements runs twice, so every combination must be counted twice in both tables.
        Assert.Equal("Ok.", d.createElements())
        Assert.Equal("Ok.", d.createElements())
        Dim t As New SolbeTra.SQLServerToolsV20
        t.SetConnection(d.ConnectionString)
        Dim dt As DataTable = t.SQLTable("SELECT description1, ocurrencyes FROM patrones ORDER BY description1")
        ' There is one row per combination that createConvinations yields for the same two items.
        Assert.Equal(d.createConvinations(d.arrayOfData).Length, dt.Rows.Count)
        Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(2, r("ocurrencyes")))
        ' patrones2 holds the same rows under the secondary key caja1.
        Assert.Equal(dt.Rows.Count, t.SQLTable("SELECT * FROM patrones2 WHERE secondarykey = 'caja1' AND ocurrencyes = 2").Rows.Count)
    End Sub

    ''' <summary>Needs azurite as well (the downloadrfcs table of store ventas6).</summary>
    <Fact>
    Public Sub InsertOnCpAvisaLaSucursalDeCfdDatos()
        Dim cn As String = Conexion()
        Dim sucursal As String = Guid.NewGuid().ToString("N")
        ' The random branch id makes the entity looked up below unique to this run.
        Call New SolbeTra.GlobalFunctions().ExecSQL("CREATE TABLE cfd_datos (iddispositivo NVARCHAR(40)); INSERT INTO cfd_datos VALUES ('" & sucursal & "')", cn)
        Assert.Equal("Ok.", New SolbeTra.SolbeTra().insertOnCp("Provider=SQLOLEDB.1;" & cn))
        Dim t = CloudStorageAccount.Parse(SolbeTra.gf.keyString("", "3284388892433223434", "ventas6")).CreateCloudTableClient().GetTableReference("downloadrfcs")
        Dim q = New TableQuery(Of DynamicTableEntity)().Where(TableQuery.GenerateFilterCondition("sucursal", QueryComparisons.Equal, sucursal))
        ' Exactly one entity must have sucursal equal to the id written to cfd_datos.
        Assert.Single(t.ExecuteQuery(q))
    End Sub

End Class
