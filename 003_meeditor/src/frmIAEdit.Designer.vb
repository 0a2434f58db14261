<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmIAEdit
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTable_name = New System.Windows.Forms.TextBox()
        Me.txtField_name = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtField_type = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDefaultValue = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.validationCode = New ActiproSoftware.SyntaxEditor.SyntaxEditor()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkIsIdentity = New System.Windows.Forms.CheckBox()
        Me.chkIsAutoIncrement = New System.Windows.Forms.CheckBox()
        Me.chkIncludeClass = New System.Windows.Forms.CheckBox()
        Me.chkUseDefault = New System.Windows.Forms.CheckBox()
        Me.txtUserReadable = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Table Name"
        '
        'txtTable_name
        '
        Me.txtTable_name.Location = New System.Drawing.Point(142, 15)
        Me.txtTable_name.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTable_name.Name = "txtTable_name"
        Me.txtTable_name.Size = New System.Drawing.Size(215, 20)
        Me.txtTable_name.TabIndex = 0
        '
        'txtField_name
        '
        Me.txtField_name.Location = New System.Drawing.Point(142, 37)
        Me.txtField_name.Margin = New System.Windows.Forms.Padding(2)
        Me.txtField_name.Name = "txtField_name"
        Me.txtField_name.Size = New System.Drawing.Size(215, 20)
        Me.txtField_name.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 37)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Field Name"
        '
        'txtField_type
        '
        Me.txtField_type.Location = New System.Drawing.Point(142, 60)
        Me.txtField_type.Margin = New System.Windows.Forms.Padding(2)
        Me.txtField_type.Name = "txtField_type"
        Me.txtField_type.Size = New System.Drawing.Size(215, 20)
        Me.txtField_type.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 60)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Field Type"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(32, 205)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Default value"
        '
        'txtDefaultValue
        '
        Me.txtDefaultValue.Location = New System.Drawing.Point(142, 205)
        Me.txtDefaultValue.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDefaultValue.Name = "txtDefaultValue"
        Me.txtDefaultValue.Size = New System.Drawing.Size(649, 20)
        Me.txtDefaultValue.TabIndex = 8
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(142, 228)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(649, 20)
        Me.txtDescription.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(32, 228)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Description"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 251)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Validation code"
        '
        'validationCode
        '
        Me.validationCode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.validationCode.Document = Document1
        Me.validationCode.Location = New System.Drawing.Point(35, 268)
        Me.validationCode.Name = "validationCode"
        Me.validationCode.Size = New System.Drawing.Size(754, 301)
        Me.validationCode.TabIndex = 21
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(32, 587)
        Me.btnAccept.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(199, 43)
        Me.btnAccept.TabIndex = 10
        Me.btnAccept.Text = "&Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(235, 587)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(147, 43)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkIsIdentity
        '
        Me.chkIsIdentity.AutoSize = True
        Me.chkIsIdentity.Location = New System.Drawing.Point(35, 88)
        Me.chkIsIdentity.Margin = New System.Windows.Forms.Padding(2)
        Me.chkIsIdentity.Name = "chkIsIdentity"
        Me.chkIsIdentity.Size = New System.Drawing.Size(70, 17)
        Me.chkIsIdentity.TabIndex = 3
        Me.chkIsIdentity.Text = "Is identity"
        Me.chkIsIdentity.UseVisualStyleBackColor = True
        '
        'chkIsAutoIncrement
        '
        Me.chkIsAutoIncrement.AutoSize = True
        Me.chkIsAutoIncrement.Location = New System.Drawing.Point(35, 110)
        Me.chkIsAutoIncrement.Margin = New System.Windows.Forms.Padding(2)
        Me.chkIsAutoIncrement.Name = "chkIsAutoIncrement"
        Me.chkIsAutoIncrement.Size = New System.Drawing.Size(109, 17)
        Me.chkIsAutoIncrement.TabIndex = 4
        Me.chkIsAutoIncrement.Text = "Is Auto Increment"
        Me.chkIsAutoIncrement.UseVisualStyleBackColor = True
        '
        'chkIncludeClass
        '
        Me.chkIncludeClass.AutoSize = True
        Me.chkIncludeClass.Location = New System.Drawing.Point(35, 132)
        Me.chkIncludeClass.Margin = New System.Windows.Forms.Padding(2)
        Me.chkIncludeClass.Name = "chkIncludeClass"
        Me.chkIncludeClass.Size = New System.Drawing.Size(99, 17)
        Me.chkIncludeClass.TabIndex = 5
        Me.chkIncludeClass.Text = "Include in class"
        Me.chkIncludeClass.UseVisualStyleBackColor = True
        '
        'chkUseDefault
        '
        Me.chkUseDefault.AutoSize = True
        Me.chkUseDefault.Location = New System.Drawing.Point(35, 154)
        Me.chkUseDefault.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseDefault.Name = "chkUseDefault"
        Me.chkUseDefault.Size = New System.Drawing.Size(109, 17)
        Me.chkUseDefault.TabIndex = 6
        Me.chkUseDefault.Text = "Use default value"
        Me.chkUseDefault.UseVisualStyleBackColor = True
        '
        'txtUserReadable
        '
        Me.txtUserReadable.Location = New System.Drawing.Point(142, 181)
        Me.txtUserReadable.Margin = New System.Windows.Forms.Padding(2)
        Me.txtUserReadable.Name = "txtUserReadable"
        Me.txtUserReadable.Size = New System.Drawing.Size(649, 20)
        Me.txtUserReadable.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 181)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "User caption"
        '
        'frmIAEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 639)
        Me.Controls.Add(Me.txtUserReadable)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkUseDefault)
        Me.Controls.Add(Me.chkIncludeClass)
        Me.Controls.Add(Me.chkIsAutoIncrement)
        Me.Controls.Add(Me.chkIsIdentity)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.validationCode)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDefaultValue)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtField_type)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtField_name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTable_name)
        Me.Controls.Add(Me.Label1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmIAEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Field Edit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTable_name As TextBox
    Friend WithEvents txtField_name As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtField_type As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtDefaultValue As TextBox
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents validationCode As ActiproSoftware.SyntaxEditor.SyntaxEditor
    Friend WithEvents btnAccept As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents chkIsIdentity As CheckBox
    Friend WithEvents chkIsAutoIncrement As CheckBox
    Friend WithEvents chkIncludeClass As CheckBox
    Friend WithEvents chkUseDefault As CheckBox
    Friend WithEvents txtUserReadable As TextBox
    Friend WithEvents Label4 As Label
End Class
