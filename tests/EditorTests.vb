Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 003's editor windows on a database of the SQL Server stand-in that holds formatosdelta,
''' formatosdetalle and formasdelta; the windows are shown and their buttons clicked.
''' </summary>
<Collection("Ventanas")>
Public Class EditorTests

    ''' <summary>
    ''' Every window and helper of a test uses this connection. app is a fresh temp folder ending in
    ''' a separator.
    ''' </summary>
    Private ReadOnly cn As String = Conexion()
    Private ReadOnly app As String = Carpeta()

    ''' <summary>
    ''' Runs before each Fact. It creates the three tables and seeds format 'ventas' in catalogue
    ''' cat1, format 'cierre' in catalogue cat2 and form 'captura'. All statements go to ExecSQL as
    ''' one batch joined by semicolons.
    ''' </summary>
    Public Sub New()
        Call New SolbeTra.GlobalFunctions().ExecSQL(
            "CREATE TABLE formatosdelta (formato NVARCHAR(50), descrip NVARCHAR(100), codigo NVARCHAR(MAX), referencias NVARCHAR(MAX), csharp BIT, tipo NVARCHAR(20), catalogo NVARCHAR(50), usufecha DATETIME, usuhora NVARCHAR(8));" &
            "CREATE TABLE formatosdetalle (id INT IDENTITY(1,1) PRIMARY KEY, formato NVARCHAR(50), name NVARCHAR(100), description NVARCHAR(100), code NVARCHAR(MAX), type NVARCHAR(20), file1 NVARCHAR(100), references1 NVARCHAR(MAX));" &
            "CREATE TABLE formasdelta (forma NVARCHAR(50), descrip NVARCHAR(100), codigo NVARCHAR(MAX), frm NVARCHAR(MAX));" &
            "INSERT INTO formatosdelta (formato, descrip, codigo, referencias, tipo, catalogo) VALUES ('ventas', 'Ventas', 'Public Class MainClass', '', 'VB', 'cat1');" &
            "INSERT INTO formatosdelta (formato, descrip, codigo, referencias, tipo, catalogo) VALUES ('cierre', 'Cierre de caja', 'Public Class MainClass', '', 'VB', 'cat2');" &
            "INSERT INTO formasdelta VALUES ('captura', 'Captura', 'codigo', '<frm/>')", cn)
    End Sub

    ''' <summary>
    ''' Reads back through the same connection the windows write to.
    ''' </summary>
    Private Function Tabla(sql As String) As DataTable
        Return New SolbeTra.GlobalFunctions().SQLTable(sql, cn)
    End Function

    ''' <summary>
    ''' Find with True also searches nested containers. (0) throws if no control has that name, and
    ''' CType throws if the control is not a Button. PerformClick runs the click handler before
    ''' returning.
    ''' </summary>
    Private Shared Sub Clic(f As Form, boton As String)
        CType(f.Controls.Find(boton, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>Closes the message boxes a window shows while a test clicks through it.</summary>
    Private Shared Sub CierraMensajes()
        ' A Windows Forms Timer raises Tick through the message loop, and a modal message box runs
        ' that loop, so the timer can close the box while the click that opened it is still
        ' waiting. Every 300 ms it closes each open form whose type is named "MessageBoxForm".
        ' ToList copies the list first, because closing a form changes Application.OpenForms
        ' during the loop.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                   m.Close()
                               Next
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub ElEditorAbreYGuardaElScriptDelFormato()
        ' The arguments are the format, user, cash register, application folder, connection, a
        ' SolbeTra instance and Nothing.
        Dim f As New meeditor.frmEditor("ventas", "u1", "caja1", app, cn, New SolbeTra.SolbeTra, Nothing)
        f.Show()
        Dim editor As Control = f.Controls.Find("Editor", True)(0)
        ' The editor loads the codigo seeded for 'ventas' in the constructor.
        Assert.Equal("Public Class MainClass", editor.Text)
        editor.Text = "Public Class MainClass : End Class"
        Clic(f, "btnGuardar")
        Dim r As DataRow = Tabla("SELECT * FROM formatosdelta WHERE formato = 'ventas'").Rows(0)
        Assert.Equal("Public Class MainClass : End Class", r("codigo"))
        ' usufecha equals Today, which is midnight of the current date, so the save stores the
        ' date with no time part.
        Assert.Equal(Today, r("usufecha"))
        f.Close()
    End Sub

    <Fact>
    Public Sub FrmSQLGuardaYVuelveALeerLaInstruccion()
        Dim f As New meeditor.frmSQL(0, cn, "ventas")
        f.Show()
        f.Controls.Find("TextBox1", True)(0).Text = "existencias"
        f.Controls.Find("TextBox2", True)(0).Text = "UPDATE prods SET existencia = 0"
        Clic(f, "buttonAccept")
        ' Single proves that exactly one detail row was written.
        Dim r As DataRow = Tabla("SELECT * FROM formatosdetalle").Rows.Cast(Of DataRow).Single()
        Assert.Equal("ventas", r("formato"))
        Assert.Equal("SQL", r("type"))
        Dim g As New meeditor.frmSQL(CInt(r("id")), cn, "ventas")
        ' g is never shown, so the constructor alone loads the stored text.
        Assert.Equal("UPDATE prods SET existencia = 0", g.Controls.Find("TextBox2", True)(0).Text)
    End Sub

    <Fact>
    Public Sub FrmProcesosAgregaElProcesoElegido()
        Dim f As New meeditor.frmProcesos(0, cn, "ventas")
        f.Show()
        f.Controls.Find("TextBox1", True)(0).Text = "caja"
        Dim grid As DataGridView = f.Controls.Find("DataGridView1", True)(0)
        ' Only 'cierre', described as "Cierre de caja", contains "caja"; neither 'ventas' nor
        ' "Ventas" does. The grid therefore holds one row.
        Assert.Equal(1, grid.Rows.Count)
        grid.Rows(0).Selected = True
        Clic(f, "buttonAccept")
        Dim r As DataRow = Tabla("SELECT * FROM formatosdetalle").Rows.Cast(Of DataRow).Single()
        Assert.Equal("cierre", r("name"))
        Assert.Equal("Cierre de caja", r("description"))
        Assert.Equal("PROCESO", r("type"))
        ' Accepting hides the window.
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub FrmLoginSinAccesoNoEmpaqueta()
        Dim f As New meeditor.frmLogin("ventas", app, cn)
        f.Show()
        ' A fresh address, so no account exists for it.
        f.Controls.Find("txtUsuario", True)(0).Text = Guid.NewGuid().ToString("N") & "@correo.mx"
        f.Controls.Find("txtPassword", True)(0).Text = "clave"
        ' Started before the click, because the click waits in a modal message box until the timer
        ' closes it.
        CierraMensajes()
        Clic(f, "buttonAccept")
        Assert.True(f.Visible)
        Assert.True(f.Controls.Find("buttonAccept", True)(0).Enabled)
        ' A refused login leaves the window open, re-enables the button and creates no GalviRen
        ' folder under app.
        Assert.False(Directory.Exists(Path.Combine(app, "GalviRen")))
        f.Close()
    End Sub

    <Fact>
    Public Sub ElPaqueteLlevaProcesoInstruccionesArchivoYForma()
        Dim u As New meeditor.createUpgrate(app, cn, "ventas.upg")
        ' The calls are made in ID order. A process is stored as type VB with its catalogo, cat1,
        ' taken from formatosdelta. SQL is stored as "SQLServer", a file as "file", and the form
        ' 'captura' as "forma" with its frm text.
        u.insertProcess("ventas", 0)
        u.insertSQLInstructions("DELETE FROM tmp")
        u.insertFile("logo.png", "Logo", "base64")
        u.insertForm("captura", 1)
        Dim t As New SolbeTra.SQLiteTools
        t.SetConnection("Data Source=" & Path.Combine(app, "GalviRen", "ventas.upg") & ";Version=3;")
        Dim dt As DataTable = t.SQLTable("SELECT name, code, type, catalogo, frm FROM act ORDER BY ID")
        Assert.Equal({"VB", "SQLServer", "file", "forma"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("type").ToString()))
        Assert.Equal("cat1", dt.Rows(0)("catalogo"))
        Assert.Equal("DELETE FROM tmp", dt.Rows(1)("code"))
        Assert.Equal("<frm/>", dt.Rows(3)("frm"))
    End Sub

    <Fact>
    Public Sub GenCodeArmaLaClaseDeLaTablaYFrmIAEditLaCambia()
        ' float and nvarchar columns, used to check the property types that genCode picks.
        Call New SolbeTra.GlobalFunctions().ExecSQL("CREATE TABLE clientes (id INT IDENTITY(1,1) PRIMARY KEY, nombre NVARCHAR(50), nota NVARCHAR(MAX), pais CHAR(3), saldo FLOAT)", cn)
        ' New=True creates the SQLite file if it is not there.
        Dim ia As String = "Data Source=" & Path.Combine(app, "iadb.db") & ";Version=3;New=True;"
        ' Besides returning the class text, genCode records each column of the table in the iadb
        ' table of the ia database.
        Dim code As String = New meeditor.SQLIA(cn, ia, app).genCode({"clientes"})
        Assert.Contains("Public Class clientes", code)
        Assert.Contains("Public Property nombre As String", code)
        ' A float column becomes a Decimal property.
        Assert.Contains("Public Property saldo As Decimal", code)
        Assert.Contains("sql.CreateUpdate(""clientes"", ""id = "" & id)", code)
        Assert.Contains("Public sql As New SolbeTra.SQLServerToolsV20", code)

        Dim t As New SolbeTra.SQLiteTools
        t.SetConnection(ia)
        ' Ordered by name, the columns are id, nombre, nota, pais and saldo ("nom" sorts before
        ' "not"), so the types come out as int, nvarchar(50), nvarchar(MAX), char(3) and float,
        ' and Rows(1) is nombre.
        Dim campos As DataTable = t.SQLTable("SELECT * FROM iadb WHERE table_name = 'clientes' ORDER BY field_name")
        Assert.Equal({"int", "nvarchar(50)", "nvarchar(MAX)", "char(3)", "float"}, campos.Rows.Cast(Of DataRow).Select(Function(r) r("field_type").ToString()))

        Dim editor As New meeditor.frmEditor("ventas", "u1", "caja1", app, cn, New SolbeTra.SolbeTra, Nothing)
        ' Edits the iadb row of nombre through the editor window and the ia connection.
        Dim f As New meeditor.frmIAEdit(editor, campos.Rows(1), ia)
        f.Show()
        f.Controls.Find("txtDescription", True)(0).Text = "Nombre del cliente"
        CType(f.Controls.Find("chkIncludeClass", True)(0), CheckBox).Checked = False
        Clic(f, "btnAccept")
        Dim r2 As DataRow = t.SQLTable("SELECT * FROM iadb WHERE field_name = 'nombre'").Rows(0)
        Assert.Equal("Nombre del cliente", r2("description"))
        ' SQLite returns integers as Long, hence 1L.
        Assert.Equal(1L, r2("optional"))
        editor.Close()

        ' The stored auto-increment value stands in for that argument alone, not inside longer names.
        Call New SolbeTra.GlobalFunctions().ExecSQL("CREATE TABLE pedidos (id INT IDENTITY(1,1) PRIMARY KEY, idcliente INT)", cn)
        Dim ventas As New meeditor.SQLIA(cn, ia, app)
        ' The first call writes the iadb rows for pedidos. The UPDATE on the next line needs them,
        ' so it must come after this call.
        ventas.genCode({"pedidos"})
        t.SQLExec("UPDATE iadb SET is_autoincrement = 1 WHERE table_name = 'pedidos' AND field_name = 'id'")
        Assert.Contains("Return Me.update( t.Rows(0)(""id""), idcliente )", ventas.genCode({"pedidos"}))
        ' A table without an identity column has no key to update by: no class is written for it.
        Call New SolbeTra.GlobalFunctions().ExecSQL("CREATE TABLE notas (texto NVARCHAR(50))", cn)
        Assert.DoesNotContain("Public Class notas", New meeditor.SQLIA(cn, ia, app).genCode({"notas"}))
    End Sub

    <Fact>
    Public Sub ElBotonClaseAgregaLaClaseDeLaTablaOMuestraSuError()
        ' Two columns, so the field grid lists two rows once the new-row placeholder is left out.
        Call New SolbeTra.GlobalFunctions().ExecSQL("CREATE TABLE clientes (id INT IDENTITY(1,1) PRIMARY KEY, nombre NVARCHAR(50))", cn)
        Dim f As New meeditor.frmEditor("ventas", "u1", "caja1", app, cn, New SolbeTra.SolbeTra, Nothing)
        f.Show()
        Dim tabla As Control = f.Controls.Find("txtTabla", True)(0), estado As Control = f.Controls.Find("lblEstado", True)(0)
        tabla.Text = "clientes"
        Clic(f, "btnClase")
        Assert.Contains("Public Class clientes", f.Controls.Find("Editor", True)(0).Text)
        Assert.Equal(2, CType(f.Controls.Find("dgvCampos", True)(0), DataGridView).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        ' A table that does not exist: the error goes to the status line and the editor stays open.
        tabla.Text = "noexiste"
        Clic(f, "btnClase")
        Assert.NotEqual("", estado.Text)
        Assert.True(f.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub FrmPeriodoGuardaLaPeriodicidadDelServicio()
        Dim editor As New meeditor.frmEditor("ventas", "u1", "caja1", app, cn, New SolbeTra.SolbeTra, Nothing)
        Dim s As New meeditor.frmServicios(editor)
        s.Show()
        ' The service row is saved first, so the grid has a row to select.
        Clic(s, "cmdAceptar")
        CType(s.Controls.Find("DataGridView1", True)(0), DataGridView).Rows(0).Selected = True
        Dim p As New meeditor.frmPeriodo(s)
        p.Show()
        ' The value must match one of the combo's items exactly.
        CType(p.Controls.Find("ComboBox1", True)(0), ComboBox).SelectedItem = "1 Hora"
        CierraMensajes()
        Clic(p, "Button2")
        ' The process name is stored upper-cased: format 'ventas' becomes 'VENTAS'.
        Assert.Equal("1 Hora", s.sqlite.SQLTable("SELECT period FROM services WHERE processname = 'VENTAS'").Rows(0)(0))
        s.Close()
        editor.Close()
    End Sub

End Class
