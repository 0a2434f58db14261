Imports System.IO
Imports Xunit

''' <summary>
''' Users' scripts compiled and run at run time: 006's GalviRenToolsV20 in VB and C#, 002 netscript
''' as SolbeTra starts it, and 001's post-stamping script ZaldaTra.vb.
''' </summary>
Public Class ScriptTests

    ''' <summary>
    ''' TrimEnd drops any trailing "/" before exactly one is added, so the expected outputs that
    ''' embed this folder match GalviRen.AppPath.
    ''' </summary>
    Private ReadOnly programa As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"

    ''' <summary>
    ''' Builds a MainClass whose Main sets ReturnValue from cuerpo; the default body joins Uid, a
    ''' colon and MyParameters, so "u1" and "p1" give "u1:p1".
    ''' </summary>
    Private Shared Function Script(lenguaje As String, Optional cuerpo As String = "Uid & "":"" & MyParameters") As String
        ' Every & in cuerpo becomes +, so one body serves both languages; this also changes any &
        ' inside string literals.
        If lenguaje = "CSharp" Then
            Return "public class MainClass { public string ReturnValue, Uid, MyParameters; public void Main() { ReturnValue = " & cuerpo.Replace("&", "+") & "; } }"
        End If
        ' Each VB statement needs its own line, hence the vbLf joins; the field names must be the
        ' ones the tools fill in.
        Return "Public Class MainClass" & vbLf & "Public ReturnValue, Uid, MyParameters As String" & vbLf &
               "Public Sub Main()" & vbLf & "ReturnValue = " & cuerpo & vbLf & "End Sub" & vbLf & "End Class"
    End Function

    ''' <summary>
    ''' Reading the language back confirms that each theory case really runs in the language under
    ''' test.
    ''' </summary>
    Private Shared Function Herramienta(lenguaje As String) As SolbeTra.GalviRenToolsV20
        Dim t As New SolbeTra.GalviRenToolsV20
        t.setLenguage(lenguaje)
        Assert.Equal(lenguaje, t.getLenguage())
        Return t
    End Function

    <Theory, InlineData("VisualBasic"), InlineData("CSharp")>
    Public Sub RunAssemblyEjecutaElScriptYDaSuValor(lenguaje As String)
        Dim t = Herramienta(lenguaje)
        Assert.Equal("Ok.", t.RunAssembly(Script(lenguaje), "s", Now, "", "u1", "caja1", Carpeta(), "", True, "p1"))
        Assert.Equal("u1:p1", t.getReturnValue())
        ' "Nada" is an undeclared name, so compilation fails and the returned message mentions it
        ' instead of "Ok.".
        Assert.Contains("Nada", t.RunAssembly(Script(lenguaje, "Nada"), "s", Now, "", "u1", "caja1", Carpeta(), "", True, ""))
    End Sub

    <Theory, InlineData("VisualBasic"), InlineData("CSharp")>
    Public Sub RunAssembly2EnMemoriaYEnDll(lenguaje As String)
        Dim t = Herramienta(lenguaje)
        Dim app As String = Carpeta()
        Assert.Equal("Ok.", t.RunAssembly2(Script(lenguaje), "s", Now, "", "u1", "caja1", app, "", True, "p1"))
        Assert.Equal("u1:p1", t.getReturnValue())
        ' The same tool runs a second time with the flag False and under another name; the result
        ' must carry the new Uid and parameters, not the first run's.
        Assert.Equal("Ok.", t.RunAssembly2(Script(lenguaje), "Ventas", Now, "", "u2", "caja1", app, "", False, "p2"))
        Assert.Equal("u2:p2", t.getReturnValue())
    End Sub

    <Theory, InlineData("VisualBasic"), InlineData("CSharp")>
    Public Sub RunAssemblyFromDemandCompilaLaDllUnaVez(lenguaje As String)
        Dim t = Herramienta(lenguaje)
        Dim app As String = Carpeta()
        ' A date one minute in the past makes the DLL built by this call newer than the script.
        Assert.Equal("Ok.", t.RunAssemblyFromDemand(Script(lenguaje), "Cierre", Now.AddMinutes(-1), "", "u1", "caja1", app, "", True, "p1"))
        Assert.Equal("u1:p1", t.getReturnValue())
        ' The DLL is newer than the script's date: it is run without the code.
        Assert.Equal("Ok.", t.RunAssemblyFromDemand("", "Cierre", Now.AddMinutes(-1), "", "u2", "caja1", app, "", True, "p2"))
        ' The empty code could not have been compiled, so "u2:p2" can only come from the DLL made
        ' by the first call.
        Assert.Equal("u2:p2", t.getReturnValue())
    End Sub

    <Theory, InlineData("VisualBasic"), InlineData("CSharp")>
    Public Sub CompilanLasDllsDelScript(lenguaje As String)
        Dim t = Herramienta(lenguaje)
        Dim app As String = Carpeta()
        ' CompileScriptToDll reads its source from a file, whereas CompileScriptToDll2 takes the
        ' text itself.
        Dim fuente As String = Path.Combine(app, "script.txt")
        File.WriteAllText(fuente, Script(lenguaje))
        Assert.Equal("Ok.", t.CompileScriptToDll("", "Uno", "", "u1", "caja1", app, "", False, fuente))
        ' This DLL lands in the app folder under the lower-cased name, while the later ones go
        ' under SourceScript with the name as given.
        Assert.True(File.Exists(Path.Combine(app, "uno.dll")))
        Assert.Equal("Ok.", t.CompileScriptToDll2(Script(lenguaje), "Dos", "", "u1", "caja1", app, "", False))
        Assert.True(File.Exists(Path.Combine(app, "SourceScript", "Dos.dll")))
        ' Empty code succeeds because Dos.dll from the previous call is newer than the date
        ' passed.
        Assert.Equal("Ok.", t.CompileFromDemandScript("", "Dos", "", "u1", "caja1", app, "", Now.AddMinutes(-1)))
        ' Here the date is text in yyyy-MM-dd HH:mm:ss form, and Tres has no DLL yet, so it is
        ' compiled.
        Assert.Equal("Ok.", t.OnlyCompileFromDemandScript(Script(lenguaje), "Tres", "", "u1", "caja1", app, "", Now.ToString("yyyy-MM-dd HH:mm:ss")))
        Assert.True(File.Exists(Path.Combine(app, "SourceScript", "Tres.dll")))
        ' Compile errors come back as text starting with "Error: Línea:" rather than as an
        ' exception.
        Assert.StartsWith("Error: Línea:", t.CompileScriptToDll2(Script(lenguaje, "Nada"), "Cuatro", "", "u1", "caja1", app, "", False))
    End Sub

    ''' <summary>A database of its own on the SQL Server stand-in, holding one script in formatosdelta that references SolbeTra.dll.</summary>
    Private Shared Function BaseConScript(codigo As String, csharp As Integer) As SolbeTra.SQLServerToolsV20
        ' Each call gets a new empty database, so tests that all use the name Cierre never see
        ' each other's rows.
        Dim t As New SolbeTra.SQLServerToolsV20
        t.SetConnection(Servidor.Conexion())
        t.Execute("CREATE TABLE formatosdelta (formato NVARCHAR(50), codigo NVARCHAR(MAX), referencias NVARCHAR(MAX), csharp INT, usufecha DATETIME, usuhora NVARCHAR(8))")
        t.CreateInsert("formatosdelta")
        t.AddField("formato", "Cierre")
        t.AddField("codigo", codigo)
        ' The script's references point at SolbeTra.dll beside the tests.
        t.AddField("referencias", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SolbeTra.dll"))
        t.AddField("csharp", csharp)
        Assert.Equal("Ok.", t.Exec())
        ' Setting the row's date one minute back makes any DLL compiled afterwards count as newer.
        Fecha(t, Now.AddMinutes(-1))
        Return t
    End Function

    ''' <summary>
    ''' Splits the moment in two: the day goes to usufecha and the time to usuhora as HH:mm:ss text,
    ''' so 10:20:30 on 2024-03-05 gives 2024-03-05 and "10:20:30"; Reset first drops the pending
    ''' insert.
    ''' </summary>
    Private Shared Sub Fecha(t As SolbeTra.SQLServerToolsV20, momento As Date)
        t.Reset()
        t.CreateUpdate("formatosdelta", "formato = 'Cierre'")
        t.AddField("usufecha", momento.Date)
        t.AddField("usuhora", momento.ToString("HH:mm:ss"))
        Assert.Equal("Ok.", t.Exec())
    End Sub

    <Fact>
    Public Sub FenriBexCommRunFromDatabaseRecompilaSoloElScriptMasNuevo()
        Dim t = BaseConScript(Script("VisualBasic"), 0)
        Dim c As New MyInterop.FenriBexComm With {.ConnectionString = t.ConnectionString(), .Uid = "u1", .AppPath = Carpeta()}
        ' This first run compiles the script and writes SourceScript/Cierre.dll under AppPath.
        Assert.Equal("u1:p1", c.RunFromDatabase("Cierre", "p1"))
        Assert.True(File.Exists(Path.Combine(c.AppPath, "SourceScript", "Cierre.dll")))
        ' A changed script with the same date runs from the DLL; a newer date compiles it again.
        t.Execute("UPDATE formatosdelta SET codigo = '" & Script("VisualBasic", """nuevo""").Replace("'", "''") & "'")
        Assert.Equal("u1:p2", c.RunFromDatabase("Cierre", "p2"))
        ' A date one minute ahead makes the row newer than the DLL, so the next run recompiles and
        ' returns "nuevo".
        Fecha(t, Now.AddMinutes(1))
        Assert.Equal("nuevo", c.RunFromDatabase("Cierre", "p3"))
        ' An unknown name gives this fixed text rather than an exception.
        Assert.Equal("Error script no localizado", c.RunFromDatabase("Otro", ""))
    End Sub

    <Fact>
    Public Sub RunFromDatabase2CorreUnScriptCSharpYLuegoUnoVB()
        ' csharp = 1 marks this row's code as C#.
        Dim t = BaseConScript(Script("CSharp"), 1)
        Dim g As New SolbeTra.GalviRenToolsV20
        Assert.Equal("u1:p1", g.RunFromDatabase2("Cierre", t.ConnectionString(), "p1", "u1", "caja1", Carpeta()))
        t.Reset()
        t.CreateInsert("formatosdelta")
        t.AddField("formato", "Otro")
        t.AddField("codigo", Script("VisualBasic"))
        t.AddField("referencias", "")
        t.AddField("csharp", 0)
        Assert.Equal("Ok.", t.Exec())
        ' The VB row runs on the same object after the C# one, so one GalviRenToolsV20 handles
        ' both languages.
        Assert.Equal("u1:p2", g.RunFromDatabase2("Otro", t.ConnectionString(), "p2", "u1", "caja1", Carpeta()))
    End Sub

    <Fact>
    Public Sub ExecRemoteProcessCorreElScriptEnElServidor()
        Dim t = BaseConScript(Script("VisualBasic"), 0)
        Dim web As New SolbeTra.SQLWebTools("http://localhost:8090/SQLConnection.asmx", t.ConnectionString())
        Assert.Equal("u1:p1", web.ExecRemoteProcess("Cierre", t.ConnectionString(), "p1", "u1", "caja1", Carpeta()))
    End Sub

    Private Function Netscript(script As String) As String
        ' Runs netscript.exe under mono with the program folder as the working directory;
        ' ReadToEnd returns only once the process closes its output.
        Dim p As New Process
        p.StartInfo = New ProcessStartInfo("mono", Path.Combine(programa, "netscript.exe") & " " & script) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = programa}
        p.Start()
        Return p.StandardOutput.ReadToEnd()
    End Function

    ''' <summary>
    ''' The script builds an INSERT with SQLBuilder, doubles the parameter parsed by Val2, and
    ''' prints the query, Uid, both app paths and the connection string separated by "|"; tipoGf
    ''' sets the declared type of gf.
    ''' </summary>
    Private Function ScriptDeNetscript(Optional tipoGf As String = "Object") As String
        Dim archivo As String = Path.Combine(Carpeta(), "cierre.vb")
        File.WriteAllText(archivo, "Public Class MainClass
    Public GalviRen, SQLBuilder As Object
    Public gf As " & tipoGf & "
    Public Uid, AppPath, MyParameters, ConnectionString As String
    Public Sub Main()
        SQLBuilder.CreateInsert(""ventas"")
        SQLBuilder.AddField(""total"", gf.Val2(MyParameters) * 2)
        Console.WriteLine(SQLBuilder.CreateQuery() & ""|"" & Uid & ""|"" & GalviRen.AppPath & ""|"" & AppPath & ""|"" & ConnectionString)
    End Sub
End Class")
        Return archivo
    End Function

    <Fact>
    Public Sub NetscriptEjecutaUnScriptVB()
        ' With no parameters Val2 gives 0; Uid and the connection are empty, both paths are the
        ' program folder, and "Ok." follows on its own line.
        Assert.Equal("INSERT INTO  ventas  ( total) VALUES (0);||" & programa & "|" & programa & "|" & vbLf & "Ok." & vbLf, Netscript(ScriptDeNetscript("SolbeTra.GlobalFunctions")))
    End Sub

    <Fact>
    Public Sub SolbeTraNetscript2PasaParametrosConexionYCarpeta()
        Dim app As String = Carpeta()
        ' "21.5" doubles to 43, the Provider key is removed before the script sees the connection,
        ' and app fills both paths.
        Assert.Equal("INSERT INTO  ventas  ( total) VALUES (43);||" & app & "|" & app & "|Data Source=srv;" & vbLf & "Ok." & vbLf,
                     New SolbeTra.SolbeTra().netscript2(ScriptDeNetscript("SolbeTra.GlobalFunctions"), "{App}/SolbeTra.dll", "21.5", "Provider=SQLOLEDB.1;Data Source=srv;", app))
    End Sub

    <Fact>
    Public Sub SolbeTraNetscriptDaLosErroresDeCompilacion()
        Dim archivo As String = Path.Combine(Carpeta(), "malo.vb")
        File.WriteAllText(archivo, Script("VisualBasic", "Nada"))
        ' The compiler's own message comes back in the returned text.
        Assert.Contains("'Nada' is not declared", New SolbeTra.SolbeTra().netscript(archivo, "", ""))
    End Sub

    <Fact>
    Public Sub CompilaCodigoCorreElZaldaTraDelPrograma()
        ' xml2pdf names the PDF after the upper-cased XML path, so the invoice goes to an upper-case folder.
        Dim trabajo As String = "ZT" & Guid.NewGuid().ToString("N").ToUpper() & "/"
        Directory.CreateDirectory(trabajo)
        CreaCsd(trabajo & "CSD.CER", trabajo & "CSD.KEY", "12345678a")
        ' A command other than stamping runs the script without the stamping service.
        Dim fe As New CFDI33.CFDI33(trabajo & "CSD.CER", trabajo & "CSD.KEY", "12345678a", trabajo, programa, Comando:="SINTIMBRE")
        fe.datosComprobante("MXN", 0, "Contado", New Date(2024, 3, 5), "15", "01", "PUE", "", "1", "A", "ingreso", "")
        fe.datosEmisor("AAA010101AAA", "EMPRESA DE PRUEBA")
        fe.AgregarRegimenFiscal("601")
        fe.datosReceptor("XAXX010101000", "PUBLICO EN GENERAL", "G03")
        fe.datosExpedidoEn("45079")
        ' One unit at 100 with a 0.16 rate gives a tax of 16.
        fe.TrasladoImpuesto(fe.ConceptoNuevo("51142002", 1, "ASPIRINA", 0, "7501", "H87", "PIEZA", 100, "IVA", "Tasa", 0.16D, 0), 100, 16, "IVA", "Tasa", 0.16D)
        fe.calculaImportes()
        Assert.Equal("Ok.", fe.generaFacturaElectronica())
        ' Names are upper-cased before comparing, so the check holds whatever case the path comes
        ' back in.
        Assert.Contains(Directory.GetFiles(trabajo), Function(f) f.ToUpper().EndsWith("-A-15.PDF"))
        ' The folder is removed only when every assertion has passed, so a failure leaves it
        ' behind.
        Directory.Delete(trabajo, True)
    End Sub

End Class
