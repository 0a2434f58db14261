Imports System.Data.SqlClient
Imports Mono.Data.Sqlite
Imports SolbeTra

''' <summary>
''' Edits one formatosdelta script (txtClave is its formato) and lists its formatosdetalle rows. It
''' opens the dialogs that work on them, publishes the process, keeps the services list, generates
''' data classes with SQLIA and runs the script.
''' </summary>
Public Class frmEditor
    Public Uid As String = ""
    Public Estacion As String = ""
    Public AppPath As String = ""
    Public ConnectionString As String = ""
    Public galviren As SolbeTra.SolbeTra
    Public MyParent As Object
    Public iadbConnectionString As String = ""

    ''' <summary>
    ''' MyParent is the host control (a FenriBexComm) or Nothing; it is typed Object because MyInterop
    ''' references this project.
    ''' </summary>
    Sub New(formato As String, Uid As String, Estacion As String, AppPath As String, ConnectionString As String, galviren As SolbeTra.SolbeTra, MyParent As Object)
        InitializeComponent()
        Me.Uid = Uid
        Me.Estacion = Estacion
        Me.AppPath = AppPath
        Me.ConnectionString = ConnectionString
        Me.galviren = galviren
        Me.MyParent = MyParent
        ' The configuracion folder holds the field descriptions (iadb.db) and the services database (frmServicios).
        IO.Directory.CreateDirectory(IO.Path.Combine(AppPath, "configuracion"))
        iadbConnectionString = "Data Source=" & IO.Path.Combine(AppPath, "configuracion", "iadb.db") & ";Version=3;New=True;"
        txtClave.Text = formato
        Try
            Dim dt As DataTable = consulta("SELECT descrip, codigo FROM formatosdelta WHERE formato = @p0", formato)
            If dt.Rows.Count > 0 Then
                txtDescripcion.Text = "" & dt.Rows(0)("descrip")
                Editor.Text = "" & dt.Rows(0)("codigo")
            End If
            actualizaGrid()
        Catch ex As Exception
            lblEstado.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Runs one SQL Server statement with its values as parameters @p0, @p1, … and returns the rows
    ''' it gives back.
    ''' </summary>
    Private Function consulta(sSQL As String, ParamArray valores() As Object) As DataTable
        Dim dt As New DataTable
        Using da As New SqlDataAdapter(sSQL, ConnectionString)
            For i As Integer = 0 To valores.Length - 1
                da.SelectCommand.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Public Sub actualizaGrid()
        DataGridView1.DataSource = consulta("SELECT id, name, description, type FROM formatosdetalle WHERE formato = @p0 ORDER BY id", txtClave.Text.Trim)
    End Sub

    ''' <summary>
    ''' usufecha and usuhora take the time of saving: RunFromDatabase recompiles the script only when
    ''' its DLL is older than them.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim valores() As Object = {txtClave.Text.Trim, txtDescripcion.Text, Editor.Text, Today, Now.ToString("HH:mm:ss")}
        Try
            If consulta("SELECT formato FROM formatosdelta WHERE formato = @p0", valores(0)).Rows.Count = 0 Then
                consulta("INSERT INTO formatosdelta (formato, descrip, codigo, usufecha, usuhora) VALUES (@p0, @p1, @p2, @p3, @p4)", valores)
            Else
                consulta("UPDATE formatosdelta SET descrip = @p1, codigo = @p2, usufecha = @p3, usuhora = @p4 WHERE formato = @p0", valores)
            End If
            lblEstado.Text = "Ok."
        Catch ex As Exception
            lblEstado.Text = ex.Message
        End Try
    End Sub

    Private Sub btnEjecutar_Click(sender As Object, e As EventArgs) Handles btnEjecutar.Click
        lblEstado.Text = New GalviRenToolsV20().RunFromDatabase(txtClave.Text.Trim, ConnectionString, "", Uid, Estacion, AppPath, MyParent)
    End Sub

    Private Sub btnSQL_Click(sender As Object, e As EventArgs) Handles btnSQL.Click
        Dim f As New frmSQL(0, ConnectionString, txtClave.Text.Trim)
        f.ShowDialog()
        actualizaGrid()
    End Sub

    Private Sub btnProceso_Click(sender As Object, e As EventArgs) Handles btnProceso.Click
        Dim f As New frmProcesos(0, ConnectionString, txtClave.Text.Trim)
        f.ShowDialog()
        actualizaGrid()
    End Sub

    ''' <summary>
    ''' SQL rows open in frmSQL and PROCESO rows in frmProcesos; FILE and FORMA rows have no dialog.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim r As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        Select Case "" & r.Cells("type").Value
            Case "SQL"
                Dim f As New frmSQL(r.Cells("id").Value, ConnectionString, txtClave.Text.Trim)
                f.ShowDialog()
            Case "PROCESO"
                Dim f As New frmProcesos(r.Cells("id").Value, ConnectionString, txtClave.Text.Trim)
                f.ShowDialog()
        End Select
        actualizaGrid()
    End Sub

    Private Sub btnPublicar_Click(sender As Object, e As EventArgs) Handles btnPublicar.Click
        Dim f As New frmLogin(txtClave.Text.Trim, AppPath, ConnectionString)
        f.ShowDialog()
    End Sub

    Private Sub btnServicios_Click(sender As Object, e As EventArgs) Handles btnServicios.Click
        Dim f As New frmServicios(Me)
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Adds the data class of the table in txtTabla to the script and lists the table's iadb fields;
    ''' a double click on one opens it in frmIAEdit.
    ''' </summary>
    Private Sub btnClase_Click(sender As Object, e As EventArgs) Handles btnClase.Click
        Try
            Dim ia As New SQLIA(ConnectionString, iadbConnectionString, AppPath)
            Editor.Text &= vbCrLf & ia.genCode({txtTabla.Text.Trim})
            Using da As New SqliteDataAdapter("SELECT * FROM iadb WHERE table_name = @tabla ORDER BY field_name", iadbConnectionString)
                da.SelectCommand.Parameters.AddWithValue("@tabla", txtTabla.Text.Trim)
                Dim dt As New DataTable
                da.Fill(dt)
                dgvCampos.DataSource = dt
            End Using
        Catch ex As Exception
            lblEstado.Text = ex.Message
        End Try
    End Sub

    Private Sub dgvCampos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCampos.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim f As New frmIAEdit(Me, CType(dgvCampos.Rows(e.RowIndex).DataBoundItem, DataRowView).Row, iadbConnectionString)
        f.ShowDialog()
    End Sub
End Class
