<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditor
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
        Me.txtClave = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.Editor = New ActiproSoftware.SyntaxEditor.SyntaxEditor()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.txtTabla = New System.Windows.Forms.TextBox()
        Me.dgvCampos = New System.Windows.Forms.DataGridView()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnEjecutar = New System.Windows.Forms.Button()
        Me.btnSQL = New System.Windows.Forms.Button()
        Me.btnProceso = New System.Windows.Forms.Button()
        Me.btnPublicar = New System.Windows.Forms.Button()
        Me.btnServicios = New System.Windows.Forms.Button()
        Me.btnClase = New System.Windows.Forms.Button()
        Me.lblEstado = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCampos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clave"
        '
        'txtClave
        '
        Me.txtClave.Location = New System.Drawing.Point(90, 12)
        Me.txtClave.Name = "txtClave"
        Me.txtClave.Size = New System.Drawing.Size(200, 20)
        Me.txtClave.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(300, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Descripción"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion.Location = New System.Drawing.Point(370, 12)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(600, 20)
        Me.txtDescripcion.TabIndex = 3
        '
        'Editor
        '
        Me.Editor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Editor.Document = Document1
        Me.Editor.Location = New System.Drawing.Point(12, 40)
        Me.Editor.Name = "Editor"
        Me.Editor.Size = New System.Drawing.Size(600, 560)
        Me.Editor.TabIndex = 4
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Location = New System.Drawing.Point(620, 40)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(350, 260)
        Me.DataGridView1.TabIndex = 5
        '
        'txtTabla
        '
        Me.txtTabla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTabla.Location = New System.Drawing.Point(620, 310)
        Me.txtTabla.Name = "txtTabla"
        Me.txtTabla.Size = New System.Drawing.Size(240, 20)
        Me.txtTabla.TabIndex = 6
        '
        'btnClase
        '
        Me.btnClase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClase.Location = New System.Drawing.Point(866, 308)
        Me.btnClase.Name = "btnClase"
        Me.btnClase.Size = New System.Drawing.Size(104, 24)
        Me.btnClase.TabIndex = 7
        Me.btnClase.Text = "&Clase"
        Me.btnClase.UseVisualStyleBackColor = True
        '
        'dgvCampos
        '
        Me.dgvCampos.AllowUserToAddRows = False
        Me.dgvCampos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCampos.Location = New System.Drawing.Point(620, 340)
        Me.dgvCampos.Name = "dgvCampos"
        Me.dgvCampos.ReadOnly = True
        Me.dgvCampos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCampos.Size = New System.Drawing.Size(350, 260)
        Me.dgvCampos.TabIndex = 8
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(12, 610)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(110, 30)
        Me.btnGuardar.TabIndex = 9
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnEjecutar
        '
        Me.btnEjecutar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEjecutar.Location = New System.Drawing.Point(128, 610)
        Me.btnEjecutar.Name = "btnEjecutar"
        Me.btnEjecutar.Size = New System.Drawing.Size(110, 30)
        Me.btnEjecutar.TabIndex = 10
        Me.btnEjecutar.Text = "&Ejecutar"
        Me.btnEjecutar.UseVisualStyleBackColor = True
        '
        'btnSQL
        '
        Me.btnSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSQL.Location = New System.Drawing.Point(244, 610)
        Me.btnSQL.Name = "btnSQL"
        Me.btnSQL.Size = New System.Drawing.Size(110, 30)
        Me.btnSQL.TabIndex = 11
        Me.btnSQL.Text = "&SQL"
        Me.btnSQL.UseVisualStyleBackColor = True
        '
        'btnProceso
        '
        Me.btnProceso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnProceso.Location = New System.Drawing.Point(360, 610)
        Me.btnProceso.Name = "btnProceso"
        Me.btnProceso.Size = New System.Drawing.Size(110, 30)
        Me.btnProceso.TabIndex = 12
        Me.btnProceso.Text = "&Proceso"
        Me.btnProceso.UseVisualStyleBackColor = True
        '
        'btnPublicar
        '
        Me.btnPublicar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPublicar.Location = New System.Drawing.Point(476, 610)
        Me.btnPublicar.Name = "btnPublicar"
        Me.btnPublicar.Size = New System.Drawing.Size(110, 30)
        Me.btnPublicar.TabIndex = 13
        Me.btnPublicar.Text = "P&ublicar"
        Me.btnPublicar.UseVisualStyleBackColor = True
        '
        'btnServicios
        '
        Me.btnServicios.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnServicios.Location = New System.Drawing.Point(592, 610)
        Me.btnServicios.Name = "btnServicios"
        Me.btnServicios.Size = New System.Drawing.Size(110, 30)
        Me.btnServicios.TabIndex = 14
        Me.btnServicios.Text = "Ser&vicios"
        Me.btnServicios.UseVisualStyleBackColor = True
        '
        'lblEstado
        '
        Me.lblEstado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEstado.AutoEllipsis = True
        Me.lblEstado.Location = New System.Drawing.Point(12, 648)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(958, 16)
        Me.lblEstado.TabIndex = 15
        '
        'frmEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 672)
        Me.Controls.Add(Me.lblEstado)
        Me.Controls.Add(Me.btnServicios)
        Me.Controls.Add(Me.btnPublicar)
        Me.Controls.Add(Me.btnProceso)
        Me.Controls.Add(Me.btnSQL)
        Me.Controls.Add(Me.btnEjecutar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.dgvCampos)
        Me.Controls.Add(Me.btnClase)
        Me.Controls.Add(Me.txtTabla)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Editor)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtClave)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCampos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtClave As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtDescripcion As TextBox
    Friend WithEvents Editor As ActiproSoftware.SyntaxEditor.SyntaxEditor
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents txtTabla As TextBox
    Friend WithEvents dgvCampos As DataGridView
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnEjecutar As Button
    Friend WithEvents btnSQL As Button
    Friend WithEvents btnProceso As Button
    Friend WithEvents btnPublicar As Button
    Friend WithEvents btnServicios As Button
    Friend WithEvents btnClase As Button
    Friend WithEvents lblEstado As Label
End Class
