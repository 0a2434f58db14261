Imports System.Drawing
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 004's COM control FenriBexComm as the POS host uses it, the editor it opens, and the starts of
''' 002 netscript and 003 meeditor.
''' </summary>
<Collection("Ventanas")>
Public Class MyInteropTests

    <Fact>
    Public Sub ComputerInfoDaMemoriaYNombre()
        ' computerInfo returns a DataSet whose first table holds name and info pairs.
        Dim t As DataTable = New MyInterop.FenriBexComm().computerInfo().Tables(0)
        Assert.Equal(Environment.MachineName, t.Select("name = 'Name'")(0)("info"))
        Assert.True(CLng(t.Select("name = 'Memoria'")(0)("info")) > 0)
    End Sub

    <Fact>
    Public Sub SerializaYLeeDatos()
        Dim c As New MyInterop.FenriBexComm
        ' DataSerialize is Shared. XML serialization of a List(Of String) writes each item as a
        ' string element.
        Assert.Contains("<string>uno</string>", MyInterop.FenriBexComm.DataSerialize(New List(Of String) From {"uno"}))
        ' Each venta element becomes a row, and its values are read as text, so total is the
        ' string "10.5".
        Dim t As DataTable = c.String2DataTable("<ventas><venta><folio>7</folio><total>10.5</total></venta></ventas>")
        Assert.Equal("10.5", t.Rows(0)("total"))
        ' A base64 text that lost its "+" to spaces on the way still decodes.
        Dim ms As New MemoryStream
        Dim b64 As String = ""
        ' Tries widths from 1 to 64 until the PNG's base64 contains a "+", so the decode below
        ' really meets a "+" turned into a space.
        For ancho As Integer = 1 To 64
            Using bmp As New Bitmap(ancho, 3)
                ms = New MemoryStream
                bmp.Save(ms, Imaging.ImageFormat.Png)
            End Using
            b64 = Convert.ToBase64String(ms.ToArray())
            If b64.Contains("+") Then Exit For
        Next
        ' The height of 3 shows the text decoded back to the same image after each "+" was
        ' replaced with a space.
        Assert.Equal(3, c.Base64ToImage(b64.Replace("+", " ")).Height)
    End Sub

    <Fact>
    Public Sub PropiedadesDelControlYUtilidades()
        Dim c As New MyInterop.FenriBexComm
        ' 255 reads as red, so the integer keeps red in its low byte. Likewise Color.Blue comes
        ' back as &HFF0000, with blue in the high byte.
        c.ForegroundColor = 255
        Assert.Equal(Color.Red.ToArgb(), c.ForeColor.ToArgb())
        c.BackColor = Color.Blue
        Assert.Equal(&HFF0000, c.BackgroundColor)
        c.Visible = False
        c.Enabled = False
        ' Or of two Booleans is False only when both are False.
        Assert.False(c.Visible Or c.Enabled)
        c.SetUrl = "about:blank"
        Assert.Equal("about:blank", c.SetUrl)
        Assert.Equal(Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable(), c.internetEnabled())
        Dim salida As New StringWriter
        Dim anterior = Console.Out
        ' Console.Out is swapped to capture what Depurar writes and is restored right after.
        Console.SetOut(salida)
        c.Depurar("hola")
        Console.SetOut(anterior)
        Assert.Equal("hola", salida.ToString().Trim())
    End Sub

    <Fact>
    Public Sub SinCuentaNoIniciaSesionYBorraLosParametros()
        Dim c As New MyInterop.FenriBexComm
        c.AppPath = Carpeta()
        Dim xml As String = Path.Combine(c.AppPath, "configuracion", "galviren.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(xml))
        ' The file is written first so the test can show that startGalviRen deletes it.
        File.WriteAllText(xml, "<galviren/>")
        Assert.Equal("Error: No se han capturado los datos de cuenta de cydaro", c.startGalviRen())
        Assert.False(c.IsGalviRenActive)
        Assert.False(File.Exists(xml))
    End Sub

    <Fact>
    Public Sub ShowEditorAbreElEditorDelFormato()
        Dim c As New MyInterop.FenriBexComm
        c.AppPath = Carpeta()
        c.showEditor("ventas")
        ' Single needs exactly one open editor, so every test that opens one closes it. The
        ' Ventanas collection keeps these window tests from running in parallel.
        Dim f As meeditor.frmEditor = Application.OpenForms.OfType(Of meeditor.frmEditor)().Single()
        Assert.Equal("ventas", f.Controls("txtClave").Text)
        Assert.Equal(c.AppPath, f.AppPath)
        f.Close()
    End Sub

    <Fact>
    Public Sub ServiciosGuardaElProcesoDelEditor()
        Dim f As New meeditor.frmEditor(" ventas ", "u1", "caja1", Carpeta(), "Data Source=(localdb)\solberix;Integrated Security=SSPI;", New SolbeTra.SolbeTra, Nothing)
        f.Controls("txtDescripcion").Text = "Cierre"
        Dim s As New meeditor.frmServicios(f)
        s.Show()
        CType(s.Controls.Find("cmdAceptar", True)(0), Button).PerformClick()
        Dim r As DataRow = s.sqlite.SQLTable("SELECT * FROM services").Rows(0)
        Assert.Equal("VENTAS", r("processname"))
        Assert.Equal("CIERRE", r("name"))
        ' A local instance is moved to the shared one with a SQL login.
        Assert.StartsWith("data source=(localdb)\.\SolbeRixShare;integrated security=false;", r("conection"))
        s.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub IniciaEditorArrancaMeeditorConSusArgumentos()
        Dim formato As String = "f" & Guid.NewGuid().ToString("N")
        Call New SolbeTra.SolbeTra().iniciaEditor(formato, "u1", "caja1", Carpeta(), "", "Data Source=srv;")
        Dim cmd As String = ""
        ' Polls up to 50 times at 100 ms, about 5 s. Each time it scans every /proc entry's
        ' command line for the unique format name. FirstOrDefault leaves cmd as Nothing while no
        ' process matches.
        For i As Integer = 1 To 50
            Thread.Sleep(100)
            cmd = Directory.GetDirectories("/proc").Select(Function(d) LeeCmdline(d)).FirstOrDefault(Function(s) s.Contains(formato))
            If cmd IsNot Nothing Then Exit For
        Next
        ' The command line holds the exe, then the format, user and cash register, separated by
        ' spaces.
        Assert.Contains("meeditor.exe " & formato & " u1 caja1 ", cmd)
        ' pkill -f matches the unique format name, so only the process this test started is ended.
        Process.Start("pkill", "-f " & formato).WaitForExit()
    End Sub

    <Fact>
    Public Sub NetscriptSinScriptMuestraComoUsarlo()
        Dim p As New Process
        ' Runs netscript.exe under mono with no arguments. ReadToEnd waits until the process
        ' closes its output.
        p.StartInfo = New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "netscript.exe")) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        p.Start()
        Assert.StartsWith("No se han pasado la suficiente lista de argumentos", p.StandardOutput.ReadToEnd())
    End Sub

    ''' <summary>
    ''' A command line separates its arguments with NUL characters, which become spaces here.
    ''' Entries with no readable cmdline, such as non-process folders or processes that have ended,
    ''' give "".
    ''' </summary>
    Private Function LeeCmdline(d As String) As String
        Try
            Return File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " ")
        Catch
            Return ""
        End Try
    End Function

End Class
