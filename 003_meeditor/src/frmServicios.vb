' A dialog that registers the process open in a frmEditor as a service entry in a local SQLite
' file under the editor's AppPath. The constructor opens that file, makes sure the services table
' exists and lists its rows. Aceptar inserts or updates the row keyed by the editor's trimmed,
' upper-cased key text, copying its description, connection string and AppPath. The grid is read
' again after each save, delete or period edit, so it shows the file's current contents.
Imports SolbeTra

Public Class frmServicios
    Public sqliteConnectionString As String = ""
    Public f As frmEditor
    Public sqlite As New SQLiteTools

    Sub New(f As frmEditor)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.f = f
        ' New=True lets the SQLite provider create serviceconfig.db when it does not exist yet.
        sqliteConnectionString = "Data Source=" & IO.Path.Combine(f.AppPath, "configuracion", "serviceconfig.db") & ";Version=3;New=True;"
        sqlite.SetConnection(sqliteConnectionString)
        iniDataBase()
        actualizaGrid()
    End Sub

    Public Sub actualizaGrid()
        Dim dt As DataTable
        dt = sqlite.SQLTable("SELECT * FROM services ORDER BY processname")
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.DataSource = dt
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Dim dt As DataTable
        ' The key is trimmed and upper-cased the same way it is stored below, so a lookup for "
        ' abc" finds the row saved as ABC.
        dt = sqlite.SQLTable("SELECT * FROM services WHERE processname = '" & Replace(f.txtClave.Text.Trim.ToUpper(), "'", "''") & "'")

        sqlite.Reset()
        If dt.Rows.Count = 0 Then
            sqlite.CreateInsert("services")
        Else
            sqlite.CreateUpdate("services", "processname = '" & Replace(f.txtClave.Text.Trim.ToUpper(), "'", "''") & "'")
        End If
        sqlite.AddField("name", f.txtDescripcion.Text.Trim.ToUpper())
        Dim conection As String = ""
        ' The check lowercases the string first, so the instance name matches in any letter case;
        ' in that branch the whole rewritten string stays lowercase.
        If f.ConnectionString.ToLower().IndexOf("(localdb)\solberix") >= 0 Then
            conection = f.ConnectionString.ToLower().Replace("(localdb)\solberix", "(localdb)\.\SolbeRixShare") & ";user id=admin;Password=<password>;"
            ' Because the text is already lowercase, any "sspi" value, such as Integrated
            ' Security=SSPI, becomes false, and the appended user id and password are used
            ' instead.
            conection = conection.Replace("sspi", "false")
        Else
            conection = f.ConnectionString
        End If
        sqlite.AddField("conection", conection)
        sqlite.AddField("processname", f.txtClave.Text.Trim.ToUpper())
        sqlite.AddField("apppath", f.AppPath)

        ' CreateQuery builds the statement into sqlite.SQL, which the next line runs.
        sqlite.CreateQuery()

        sqlite.SQLExec(sqlite.SQL)

        actualizaGrid()
    End Sub


    Sub iniDataBase()
        sqlite.SQLExec("CREATE DATABASE solberixservice;")
        sqlite.SQLExec("CREATE TABLE solberixservice.dbo.connections (nombre NVARCHAR(50), conection NVARCHAR(250), processname NVARCHAR(50));")
        sqlite.SQLExec("CREATE UNIQUE INDEX connections_nombre ON solberixservice.dbo.connections (processname);")
        ' IF NOT EXISTS keeps the existing rows when the dialog is opened again.
        sqlite.SQLExec("CREATE TABLE IF NOT EXISTS services (processname TEXT PRIMARY KEY, name TEXT, conection TEXT, apppath TEXT, period TEXT);")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Seleccione un registro", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the delete.
        If MsgBox("Desea eliminar el registro " & DataGridView1.Rows(DataGridView1.SelectedRows(0).Index).Cells("processname").Value, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        sqlite.SQLExec("DELETE FROM services WHERE processname = '" & Replace(Convert.ToString(DataGridView1.Rows(DataGridView1.SelectedRows(0).Index).Cells("processname").Value), "'", "''") & "'")
        actualizaGrid()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim p As New frmPeriodo(Me)
        ' frmPeriodo closes itself in its constructor when no row is selected.
        If Not p.IsDisposed Then p.ShowDialog()
        ' Refreshes the grid so any period changed in frmPeriodo shows up.
        actualizaGrid()
    End Sub
End Class
