''' <summary>
''' Sets the run period of the service chosen in the owning frmServicios grid. It takes the process
''' name from the first cell of the first selected row, shows it in the label, and uses it again to
''' find the row and update it through that form's sqlite helper.
''' </summary>
Public Class frmPeriodo
    Public f As frmServicios
    Sub New(f As frmServicios)
        InitializeComponent()
        Me.f = f
        ' With no row selected, the form warns the user and closes from inside its constructor.
        If (f.DataGridView1.SelectedRows.Count = 0) Then
            MsgBox("Primero se debe de seleccionar un registro para indicar la periodicidad de ejecución", MsgBoxStyle.Exclamation)
            Me.Close()
            Exit Sub
        End If
        lblNombre.Text = f.DataGridView1.SelectedRows(0).Cells(0).Value
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim rtable As DataTable
        Dim Result As String
        If ComboBox1.SelectedItem Is Nothing Then
            MsgBox("Debe de seleccionar la periodicidad", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Checking first that the row exists lets a process removed since the grid loaded get its
        ' own message.
        rtable = f.sqlite.SQLTable("SELECT * FROM services WHERE processname = '" & Replace(Convert.ToString(f.DataGridView1.SelectedRows(0).Cells(0).Value), "'", "''") & "'")
        If rtable.Rows.Count = 0 Then
            MsgBox("El proceso que se esta buscando ya no existe en la tabla", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Only the exact reply "Ok." counts as success.
        Result = f.sqlite.SQLExec("UPDATE services SET period = '" & ComboBox1.SelectedItem.ToString & "' WHERE processname = '" & Replace(Convert.ToString(f.DataGridView1.SelectedRows(0).Cells(0).Value), "'", "''") & "'")
        If Result <> "Ok." Then
            MsgBox("El proceso que se esta buscando ya no existe en la tabla", MsgBoxStyle.Critical)
            Exit Sub
        End If
        MsgBox("Peridiodicidad afectada...", MsgBoxStyle.Exclamation)
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
