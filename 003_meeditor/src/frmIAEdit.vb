''' <summary>
''' Edits one row of the iadb table in a dialog. The constructor copies the row's columns into text
''' boxes and check boxes and locks the two key fields. Accept builds a SQLiteTools update that
''' matches the original table_name and field_name, writes every field back and closes the form.
''' Cancel closes without writing. The include-class check box is stored inverted in the optional
''' column.
''' </summary>
Public Class frmIAEdit

    Public f As frmEditor
    Public r As DataRow
    Public ConnectionString As String = ""


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAccept.Click
        Dim instruction As SolbeTra.SQLiteTools
        instruction = New SolbeTra.SQLiteTools
        instruction.SetConnection(ConnectionString)
        instruction.Reset()
        ' The WHERE clause takes the key values from the row, not the text boxes, so the original
        ' record is matched. Single quotes are doubled, so O'Brien becomes O''Brien.
        instruction.CreateUpdate("iadb", "table_name = '" & Replace("" & r("table_name"), "'", "''") & "' AND field_name = '" & Replace("" & r("field_name"), "'", "''") & "'")
        instruction.AddField("table_name", txtTable_name.Text)
        instruction.AddField("field_name", txtField_name.Text)
        instruction.AddField("field_type", txtField_type.Text)
        instruction.AddField("user_readable", txtUserReadable.Text)
        If chkIsIdentity.Checked Then
            instruction.AddField("is_identity", 1)
        Else
            instruction.AddField("is_identity", 0)
        End If
        If chkIsAutoIncrement.Checked Then
            instruction.AddField("Is_Autoincrement", 1)
        Else
            instruction.AddField("Is_Autoincrement", 0)
        End If
        ' The inversion is deliberate and mirrors the constructor: checked writes optional = 0,
        ' unchecked writes 1.
        If chkIncludeClass.Checked Then
            instruction.AddField("optional", 0)
        Else
            instruction.AddField("optional", 1)
        End If
        If chkUseDefault.Checked Then
            instruction.AddField("usedefault", 1)
        Else
            instruction.AddField("usedefault", 0)
        End If
        instruction.AddField("defaultvalue", txtDefaultValue.Text)
        instruction.AddField("description", txtDescription.Text)
        instruction.AddField("validationcode", validationCode.Text)
        ' The result of Exec is only printed to the console. The form closes whether or not the
        ' update succeeded.
        Console.WriteLine(instruction.Exec())
        Me.Close()
        Me.Dispose()
    End Sub

    Public Sub New(f As frmEditor, r As DataRow, ConnectionString As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Me.f = f
        Me.r = r
        Me.ConnectionString = ConnectionString
        ' Concatenating with "" turns a DBNull column into an empty string, so null columns show
        ' as blank text.
        txtTable_name.Text = "" & r("table_name")
        txtField_name.Text = "" & r("field_name")
        txtField_type.Text = "" & r("field_type")
        txtUserReadable.Text = "" & r("user_readable")
        ' The key columns stay fixed because they are also written back by Accept. If they could
        ' change, the update would rename the record it matches.
        txtTable_name.ReadOnly = True
        txtField_name.ReadOnly = True
        If IsDBNull(r("is_identity")) Then
            chkIsIdentity.Checked = False
        Else
            If r("is_identity") = 0 Then
                chkIsIdentity.Checked = False
            Else
                chkIsIdentity.Checked = True
            End If
        End If
        If IsDBNull(r("Is_Autoincrement")) Then
            chkIsAutoIncrement.Checked = False
        Else
            If r("Is_Autoincrement") = 0 Then
                chkIsAutoIncrement.Checked = False
            Else
                chkIsAutoIncrement.Checked = True
            End If
        End If
        ' A null optional reads the same as 0, so the box starts checked.
        If IsDBNull(r("optional")) Then
            chkIncludeClass.Checked = True
        Else
            If r("optional") = 0 Then
                chkIncludeClass.Checked = True
            Else
                chkIncludeClass.Checked = False
            End If
        End If
        ' A null usedefault starts checked. By contrast, a null is_identity or Is_Autoincrement
        ' starts unchecked.
        If IsDBNull(r("usedefault")) Then
            chkUseDefault.Checked = True
        Else
            If r("usedefault") = 0 Then
                chkUseDefault.Checked = False
            Else
                chkUseDefault.Checked = True
            End If

        End If
        txtDefaultValue.Text = "" & r("defaultvalue")
        txtDescription.Text = "" & r("description")
        validationCode.Text = "" & r("validationcode")
        validationCode.CurrentLineHighlightingVisible = True
        validationCode.Document.Language = New ActiproSoftware.SyntaxEditor.Addons.VB.VBSyntaxLanguage()
        validationCode.Document.Language.AutomaticOutliningBehavior = ActiproSoftware.SyntaxEditor.AutomaticOutliningBehavior.Implicit
        validationCode.Document.Outlining.Mode = ActiproSoftware.SyntaxEditor.OutliningMode.Automatic
        validationCode.Document.AutoCaseCorrectEnabled = True
        validationCode.LineNumberMarginVisible = True
        ' The editor reuses the language data of the parent form's editor. This is the only place
        ' the parent form is used.
        validationCode.Document.LanguageData = f.Editor.Document.LanguageData
    End Sub

    ''' <summary>
    ''' Closes the form without touching the database.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
