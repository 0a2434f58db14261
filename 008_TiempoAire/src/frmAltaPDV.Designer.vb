<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAltaPDV
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.lblDireccion = New System.Windows.Forms.Label()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.lblCiudad = New System.Windows.Forms.Label()
        Me.txtCiudad = New System.Windows.Forms.TextBox()
        Me.lblEstado = New System.Windows.Forms.Label()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.lblTelefono = New System.Windows.Forms.Label()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.lblCelular = New System.Windows.Forms.Label()
        Me.txtCelular = New System.Windows.Forms.TextBox()
        Me.lblCorreo = New System.Windows.Forms.Label()
        Me.txtCorreo = New System.Windows.Forms.TextBox()
        Me.lblCadena = New System.Windows.Forms.Label()
        Me.txtCadena = New System.Windows.Forms.TextBox()
        Me.lblGiro = New System.Windows.Forms.Label()
        Me.txtGiro = New System.Windows.Forms.TextBox()
        Me.lblNegocio = New System.Windows.Forms.Label()
        Me.txtNegocio = New System.Windows.Forms.TextBox()
        Me.lblMontoNotificacion = New System.Windows.Forms.Label()
        Me.txtMontoNotificacion = New System.Windows.Forms.TextBox()
        Me.chkPublicidad = New System.Windows.Forms.CheckBox()
        Me.chkNotificacion = New System.Windows.Forms.CheckBox()
        Me.cmdAceptar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.BackColor = System.Drawing.Color.Transparent
        Me.lblNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.Location = New System.Drawing.Point(15, 15)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre:"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(190, 15)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(300, 20)
        Me.txtNombre.TabIndex = 1
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSize = True
        Me.lblDireccion.BackColor = System.Drawing.Color.Transparent
        Me.lblDireccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDireccion.Location = New System.Drawing.Point(15, 47)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.TabIndex = 2
        Me.lblDireccion.Text = "Dirección:"
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(190, 47)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(300, 20)
        Me.txtDireccion.TabIndex = 3
        '
        'lblCiudad
        '
        Me.lblCiudad.AutoSize = True
        Me.lblCiudad.BackColor = System.Drawing.Color.Transparent
        Me.lblCiudad.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCiudad.Location = New System.Drawing.Point(15, 79)
        Me.lblCiudad.Name = "lblCiudad"
        Me.lblCiudad.TabIndex = 4
        Me.lblCiudad.Text = "Ciudad:"
        '
        'txtCiudad
        '
        Me.txtCiudad.Location = New System.Drawing.Point(190, 79)
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.Size = New System.Drawing.Size(300, 20)
        Me.txtCiudad.TabIndex = 5
        '
        'lblEstado
        '
        Me.lblEstado.AutoSize = True
        Me.lblEstado.BackColor = System.Drawing.Color.Transparent
        Me.lblEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstado.Location = New System.Drawing.Point(15, 111)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.TabIndex = 6
        Me.lblEstado.Text = "Estado:"
        '
        'txtEstado
        '
        Me.txtEstado.Location = New System.Drawing.Point(190, 111)
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Size = New System.Drawing.Size(300, 20)
        Me.txtEstado.TabIndex = 7
        '
        'lblTelefono
        '
        Me.lblTelefono.AutoSize = True
        Me.lblTelefono.BackColor = System.Drawing.Color.Transparent
        Me.lblTelefono.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelefono.Location = New System.Drawing.Point(15, 143)
        Me.lblTelefono.Name = "lblTelefono"
        Me.lblTelefono.TabIndex = 8
        Me.lblTelefono.Text = "Teléfono:"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(190, 143)
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(300, 20)
        Me.txtTelefono.TabIndex = 9
        '
        'lblCelular
        '
        Me.lblCelular.AutoSize = True
        Me.lblCelular.BackColor = System.Drawing.Color.Transparent
        Me.lblCelular.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCelular.Location = New System.Drawing.Point(15, 175)
        Me.lblCelular.Name = "lblCelular"
        Me.lblCelular.TabIndex = 10
        Me.lblCelular.Text = "Celular:"
        '
        'txtCelular
        '
        Me.txtCelular.Location = New System.Drawing.Point(190, 175)
        Me.txtCelular.Name = "txtCelular"
        Me.txtCelular.Size = New System.Drawing.Size(300, 20)
        Me.txtCelular.TabIndex = 11
        '
        'lblCorreo
        '
        Me.lblCorreo.AutoSize = True
        Me.lblCorreo.BackColor = System.Drawing.Color.Transparent
        Me.lblCorreo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorreo.Location = New System.Drawing.Point(15, 207)
        Me.lblCorreo.Name = "lblCorreo"
        Me.lblCorreo.TabIndex = 12
        Me.lblCorreo.Text = "Correo electrónico:"
        '
        'txtCorreo
        '
        Me.txtCorreo.Location = New System.Drawing.Point(190, 207)
        Me.txtCorreo.Name = "txtCorreo"
        Me.txtCorreo.Size = New System.Drawing.Size(300, 20)
        Me.txtCorreo.TabIndex = 13
        '
        'lblCadena
        '
        Me.lblCadena.AutoSize = True
        Me.lblCadena.BackColor = System.Drawing.Color.Transparent
        Me.lblCadena.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCadena.Location = New System.Drawing.Point(15, 239)
        Me.lblCadena.Name = "lblCadena"
        Me.lblCadena.TabIndex = 14
        Me.lblCadena.Text = "Cadena:"
        '
        'txtCadena
        '
        Me.txtCadena.Location = New System.Drawing.Point(190, 239)
        Me.txtCadena.Name = "txtCadena"
        Me.txtCadena.Size = New System.Drawing.Size(300, 20)
        Me.txtCadena.TabIndex = 15
        '
        'lblGiro
        '
        Me.lblGiro.AutoSize = True
        Me.lblGiro.BackColor = System.Drawing.Color.Transparent
        Me.lblGiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGiro.Location = New System.Drawing.Point(15, 271)
        Me.lblGiro.Name = "lblGiro"
        Me.lblGiro.TabIndex = 16
        Me.lblGiro.Text = "Giro:"
        '
        'txtGiro
        '
        Me.txtGiro.Location = New System.Drawing.Point(190, 271)
        Me.txtGiro.Name = "txtGiro"
        Me.txtGiro.Size = New System.Drawing.Size(300, 20)
        Me.txtGiro.TabIndex = 17
        '
        'lblNegocio
        '
        Me.lblNegocio.AutoSize = True
        Me.lblNegocio.BackColor = System.Drawing.Color.Transparent
        Me.lblNegocio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNegocio.Location = New System.Drawing.Point(15, 303)
        Me.lblNegocio.Name = "lblNegocio"
        Me.lblNegocio.TabIndex = 18
        Me.lblNegocio.Text = "Negocio:"
        '
        'txtNegocio
        '
        Me.txtNegocio.Location = New System.Drawing.Point(190, 303)
        Me.txtNegocio.Name = "txtNegocio"
        Me.txtNegocio.Size = New System.Drawing.Size(300, 20)
        Me.txtNegocio.TabIndex = 19
        '
        'lblMontoNotificacion
        '
        Me.lblMontoNotificacion.AutoSize = True
        Me.lblMontoNotificacion.BackColor = System.Drawing.Color.Transparent
        Me.lblMontoNotificacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMontoNotificacion.Location = New System.Drawing.Point(15, 335)
        Me.lblMontoNotificacion.Name = "lblMontoNotificacion"
        Me.lblMontoNotificacion.TabIndex = 20
        Me.lblMontoNotificacion.Text = "Monto para avisar:"
        '
        'txtMontoNotificacion
        '
        Me.txtMontoNotificacion.Location = New System.Drawing.Point(190, 335)
        Me.txtMontoNotificacion.Name = "txtMontoNotificacion"
        Me.txtMontoNotificacion.Size = New System.Drawing.Size(300, 20)
        Me.txtMontoNotificacion.TabIndex = 21
        '
        'chkPublicidad
        '
        Me.chkPublicidad.BackColor = System.Drawing.Color.Transparent
        Me.chkPublicidad.Location = New System.Drawing.Point(190, 367)
        Me.chkPublicidad.Name = "chkPublicidad"
        Me.chkPublicidad.Size = New System.Drawing.Size(300, 20)
        Me.chkPublicidad.TabIndex = 22
        Me.chkPublicidad.Text = "Recibir publicidad"
        Me.chkPublicidad.UseVisualStyleBackColor = False
        '
        'chkNotificacion
        '
        Me.chkNotificacion.BackColor = System.Drawing.Color.Transparent
        Me.chkNotificacion.Location = New System.Drawing.Point(190, 393)
        Me.chkNotificacion.Name = "chkNotificacion"
        Me.chkNotificacion.Size = New System.Drawing.Size(300, 20)
        Me.chkNotificacion.TabIndex = 23
        Me.chkNotificacion.Text = "Avisar cuando el saldo baje del monto"
        Me.chkNotificacion.UseVisualStyleBackColor = False
        '
        'cmdAceptar
        '
        Me.cmdAceptar.Location = New System.Drawing.Point(15, 432)
        Me.cmdAceptar.Name = "cmdAceptar"
        Me.cmdAceptar.Size = New System.Drawing.Size(111, 30)
        Me.cmdAceptar.TabIndex = 24
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdAceptar.UseVisualStyleBackColor = True
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(379, 432)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(111, 30)
        Me.cmdCancelar.TabIndex = 25
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'frmAltaPDV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(510, 477)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdAceptar)
        Me.Controls.Add(Me.chkNotificacion)
        Me.Controls.Add(Me.chkPublicidad)
        Me.Controls.Add(Me.txtMontoNotificacion)
        Me.Controls.Add(Me.lblMontoNotificacion)
        Me.Controls.Add(Me.txtNegocio)
        Me.Controls.Add(Me.lblNegocio)
        Me.Controls.Add(Me.txtGiro)
        Me.Controls.Add(Me.lblGiro)
        Me.Controls.Add(Me.txtCadena)
        Me.Controls.Add(Me.lblCadena)
        Me.Controls.Add(Me.txtCorreo)
        Me.Controls.Add(Me.lblCorreo)
        Me.Controls.Add(Me.txtCelular)
        Me.Controls.Add(Me.lblCelular)
        Me.Controls.Add(Me.txtTelefono)
        Me.Controls.Add(Me.lblTelefono)
        Me.Controls.Add(Me.txtEstado)
        Me.Controls.Add(Me.lblEstado)
        Me.Controls.Add(Me.txtCiudad)
        Me.Controls.Add(Me.lblCiudad)
        Me.Controls.Add(Me.txtDireccion)
        Me.Controls.Add(Me.lblDireccion)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.lblNombre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAltaPDV"
        Me.Text = "Alta del punto de venta"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents lblDireccion As System.Windows.Forms.Label
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents lblCiudad As System.Windows.Forms.Label
    Friend WithEvents txtCiudad As System.Windows.Forms.TextBox
    Friend WithEvents lblEstado As System.Windows.Forms.Label
    Friend WithEvents txtEstado As System.Windows.Forms.TextBox
    Friend WithEvents lblTelefono As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents lblCelular As System.Windows.Forms.Label
    Friend WithEvents txtCelular As System.Windows.Forms.TextBox
    Friend WithEvents lblCorreo As System.Windows.Forms.Label
    Friend WithEvents txtCorreo As System.Windows.Forms.TextBox
    Friend WithEvents lblCadena As System.Windows.Forms.Label
    Friend WithEvents txtCadena As System.Windows.Forms.TextBox
    Friend WithEvents lblGiro As System.Windows.Forms.Label
    Friend WithEvents txtGiro As System.Windows.Forms.TextBox
    Friend WithEvents lblNegocio As System.Windows.Forms.Label
    Friend WithEvents txtNegocio As System.Windows.Forms.TextBox
    Friend WithEvents lblMontoNotificacion As System.Windows.Forms.Label
    Friend WithEvents txtMontoNotificacion As System.Windows.Forms.TextBox
    Friend WithEvents chkPublicidad As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotificacion As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
End Class
