''' <summary>
''' Edits one formatosdetalle row, chosen by the id passed to the constructor, through a name box
''' and a code box. The constructor fills both boxes when the row exists. Accept saves the formato,
''' the name text as both name and description, the code text, and type SQL, then closes the form.
''' Cancel closes it without saving.
''' </summary>
Public Class frmSQL

    Public ConnectionString As String = ""
    Public id As Integer = 0
    Public formato As String = ""

    Public Sub New(id As Integer, ConnectionString As String, formato As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.ConnectionString = ConnectionString
        Me.id = id
        Me.formato = formato

        Dim sql As New SolbeTra.SQLServerToolsV20
        sql.SetConnection(Me.ConnectionString)

        Dim t As DataTable = sql.SQLTable("SELECT * FROM formatosdetalle WHERE id = " & Me.id, Me.ConnectionString)

        If t.Rows.Count > 0 Then
            Me.TextBox1.Text = t.Rows(0)("name")
            Me.TextBox2.Text = t.Rows(0)("code")
        End If

    End Sub

    Private Sub buttonCancel_Click(sender As Object, e As EventArgs) Handles buttonCancel.Click
        Me.Close()
    End Sub

    Private Sub buttonAccept_Click(sender As Object, e As EventArgs) Handles buttonAccept.Click

        Dim sql As New SolbeTra.SQLServerToolsV20
        sql.SetConnection(Me.ConnectionString)

        Dim t As DataTable = sql.SQLTable("SELECT * FROM formatosdetalle WHERE id = " & Me.id, Me.ConnectionString)
        sql.Reset()

        ' Whether the row exists is checked again at save time, so a row created after the form
        ' opened is updated instead of inserted twice.
        If t.Rows.Count = 0 Then
            sql.CreateInsert("formatosdetalle")
        Else
            sql.CreateUpdate("formatosdetalle", "id = " & Me.id)
        End If

        sql.AddField("formato", Me.formato)
        sql.AddField("name", Me.TextBox1.Text)
        sql.AddField("description", Me.TextBox1.Text)
        sql.AddField("code", Me.TextBox2.Text)
        sql.AddField("type", "SQL")
        sql.AddField("file1", "")
        sql.AddField("references1", "")
        sql.Exec()

        Me.Close()
    End Sub
End Class
