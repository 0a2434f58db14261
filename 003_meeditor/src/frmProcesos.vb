' A picker dialog that lists procedures from the formatosdelta table in a grid, filtered live by
' the text box, and stores the chosen one as the formatosdetalle row for the given id. The
' constructor keeps the id, connection string and formato value in public fields and then fills
' the grid through ActualizaGrid, which runs again on every text change. Accept, or Enter in the
' grid, calls salvaProceso, which reads the selected procedure again, inserts or updates the
' detail row and closes the form.
Imports SolbeTra

Public Class frmProcesos
    Public ConnectionString As String = ""
    Public id As Integer = 0
    Public formato As String = ""

    Public Sub New(id As Integer, ConnectionString As String, formato As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.ConnectionString = ConnectionString
        Me.id = id
        Me.formato = formato

        Dim sql As New SQLServerToolsV20
        Dim dt As DataTable
        sql.SetConnection(Me.ConnectionString)

        dt = sql.SQLTable("SELECT * FROM formatosdetalle WHERE id = " & Me.id, Me.ConnectionString)


        ' Lets the Escape key trigger buttonCancel.
        Me.CancelButton = buttonCancel

        ActualizaGrid()
    End Sub
    Public Sub ActualizaGrid()
        Dim sql As New SQLServerToolsV20
        Dim dt As DataTable

        If String.IsNullOrEmpty(TextBox1.Text) Then
            dt = sql.SQLTable("SELECT formato As 'Procedimiento', descrip As 'Nombre', tipo As 'Tipo' FROM formatosdelta ORDER BY nombre", Me.ConnectionString)
        Else
            ' Single quotes are doubled so the typed text stays inside the SQL literals; the same
            ' text is matched anywhere in either the code or the description, so typing ab lists
            ' rows whose code or name contains ab.
            Dim filtro As String = Replace(TextBox1.Text, "'", "''")
            dt = sql.SQLTable("SELECT formato As 'Procedimiento', descrip As 'Nombre', tipo As 'Tipo' FROM formatosdelta WHERE formato LIKE '%" & filtro & "%' OR descrip LIKE '%" & filtro & "%' ORDER BY nombre", Me.ConnectionString)
        End If

        DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.DataSource = dt
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

    End Sub

    Private Sub buttonCancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub buttonAccept_Click(sender As Object, e As EventArgs)
        salvaProceso()

    End Sub
    Public Sub salvaProceso()


        Dim sql As New SQLServerToolsV20
        Dim proceso As String = ""
        Dim dtProceso As DataTable
        Dim dt As DataTable

        sql.SetConnection(Me.ConnectionString)
        ' With no selected row nothing is saved and the form stays open.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        ' Column 0 is formato, aliased as Procedimiento, so proceso holds the code of the first
        ' selected row.
        proceso = DataGridView1.Rows(DataGridView1.SelectedRows(0).Index).Cells(0).Value


        ' Whether a detail row already exists for this id decides below between insert and update,
        ' so saving again for the same id overwrites it instead of adding one.
        dt = sql.SQLTable("SELECT * FROM formatosdetalle WHERE id = " & id, Me.ConnectionString)
        ' The procedure is read again by its code to take descrip and tipo straight from the table
        ' row.
        dtProceso = sql.SQLTable("SELECT * FROM formatosdelta WHERE formato = '" & Replace(proceso, "'", "''") & "'", Me.ConnectionString)

        If dtProceso.Rows.Count = 0 Then
            MsgBox("No se econtro el Procedimiento seleccionado", MsgBoxStyle.Exclamation)
        Else
            sql.Reset()
            If dt.Rows.Count = 0 Then
                sql.CreateInsert("formatosdetalle")
            Else
                sql.CreateUpdate("formatosdetalle", "id = " & id)
            End If
            sql.AddField("formato", formato)
            sql.AddField("name", proceso)
            sql.AddField("description", dtProceso.Rows(0)("descrip"))
            ' The code field is written empty and the type is fixed to PROCESO; the procedure's
            ' tipo goes into file1.
            sql.AddField("code", "")
            sql.AddField("type", "PROCESO")
            sql.AddField("file1", dtProceso.Rows(0)("tipo"))
            ' The result of Exec is only written to the console, and the form closes whatever it
            ' returns.
            Console.WriteLine(sql.Exec)
            Me.Close()
        End If

    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyValue = Keys.Enter Then
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            salvaProceso()
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke re-queries the database and rebinds the grid.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ActualizaGrid()
    End Sub

    Private Sub buttonAccept_Click_1(sender As Object, e As EventArgs) Handles buttonAccept.Click
        salvaProceso()
    End Sub
End Class
