<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuarderia
    Inherits AbstractForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDelegacion = New System.Windows.Forms.Label
        Me.txtDelegacion = New System.Windows.Forms.TextBox
        Me.lblNumeroUnidad = New System.Windows.Forms.Label
        Me.txtNumeroUnidad = New System.Windows.Forms.TextBox
        Me.lblNombre = New System.Windows.Forms.Label
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.lblCvePresupuestal = New System.Windows.Forms.Label
        Me.txtCvePresupuestal = New System.Windows.Forms.TextBox
        Me.lblLocalidad = New System.Windows.Forms.Label
        Me.txtLocalidad = New System.Windows.Forms.TextBox
        Me.lblDirectora = New System.Windows.Forms.Label
        Me.txtDirectora = New System.Windows.Forms.TextBox
        Me.lblTelefono = New System.Windows.Forms.Label
        Me.txtTelefono = New System.Windows.Forms.TextBox
        Me.lblExtension = New System.Windows.Forms.Label
        Me.txtExtension = New System.Windows.Forms.TextBox
        Me.lblCorreo = New System.Windows.Forms.Label
        Me.txtCorreo = New System.Windows.Forms.TextBox
        Me.lblHorario = New System.Windows.Forms.Label
        Me.txtHorario = New System.Windows.Forms.TextBox
        Me.lblFinCiclo = New System.Windows.Forms.Label
        Me.txtFinCiclo = New System.Windows.Forms.TextBox
        Me.lblCuentaDirectora = New System.Windows.Forms.Label
        Me.txtCuentaDirectora = New System.Windows.Forms.TextBox
        Me.btnActualizar = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDelegacion
        '
        Me.lblDelegacion.Location = New System.Drawing.Point(12, 15)
        Me.lblDelegacion.Name = "lblDelegacion"
        Me.lblDelegacion.Size = New System.Drawing.Size(140, 20)
        Me.lblDelegacion.Text = "Delegación :"
        '
        'txtDelegacion
        '
        Me.txtDelegacion.Location = New System.Drawing.Point(156, 12)
        Me.txtDelegacion.Name = "txtDelegacion"
        Me.txtDelegacion.ReadOnly = True
        Me.txtDelegacion.Size = New System.Drawing.Size(320, 20)
        Me.txtDelegacion.TabIndex = 0
        '
        'lblNumeroUnidad
        '
        Me.lblNumeroUnidad.Location = New System.Drawing.Point(12, 41)
        Me.lblNumeroUnidad.Name = "lblNumeroUnidad"
        Me.lblNumeroUnidad.Size = New System.Drawing.Size(140, 20)
        Me.lblNumeroUnidad.Text = "Número de Unidad :"
        '
        'txtNumeroUnidad
        '
        Me.txtNumeroUnidad.Location = New System.Drawing.Point(156, 38)
        Me.txtNumeroUnidad.Name = "txtNumeroUnidad"
        Me.txtNumeroUnidad.ReadOnly = True
        Me.txtNumeroUnidad.Size = New System.Drawing.Size(320, 20)
        Me.txtNumeroUnidad.TabIndex = 1
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(12, 67)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(140, 20)
        Me.lblNombre.Text = "Nombre :"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(156, 64)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(320, 20)
        Me.txtNombre.TabIndex = 2
        '
        'lblCvePresupuestal
        '
        Me.lblCvePresupuestal.Location = New System.Drawing.Point(12, 93)
        Me.lblCvePresupuestal.Name = "lblCvePresupuestal"
        Me.lblCvePresupuestal.Size = New System.Drawing.Size(140, 20)
        Me.lblCvePresupuestal.Text = "Clave Presupuestal :"
        '
        'txtCvePresupuestal
        '
        Me.txtCvePresupuestal.Location = New System.Drawing.Point(156, 90)
        Me.txtCvePresupuestal.Name = "txtCvePresupuestal"
        Me.txtCvePresupuestal.ReadOnly = True
        Me.txtCvePresupuestal.Size = New System.Drawing.Size(320, 20)
        Me.txtCvePresupuestal.TabIndex = 3
        '
        'lblLocalidad
        '
        Me.lblLocalidad.Location = New System.Drawing.Point(12, 119)
        Me.lblLocalidad.Name = "lblLocalidad"
        Me.lblLocalidad.Size = New System.Drawing.Size(140, 20)
        Me.lblLocalidad.Text = "Localidad :"
        '
        'txtLocalidad
        '
        Me.txtLocalidad.Location = New System.Drawing.Point(156, 116)
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.ReadOnly = True
        Me.txtLocalidad.Size = New System.Drawing.Size(320, 20)
        Me.txtLocalidad.TabIndex = 4
        '
        'lblDirectora
        '
        Me.lblDirectora.Location = New System.Drawing.Point(12, 145)
        Me.lblDirectora.Name = "lblDirectora"
        Me.lblDirectora.Size = New System.Drawing.Size(140, 20)
        Me.lblDirectora.Text = "Directora :"
        '
        'txtDirectora
        '
        Me.txtDirectora.Location = New System.Drawing.Point(156, 142)
        Me.txtDirectora.Name = "txtDirectora"
        Me.txtDirectora.ReadOnly = True
        Me.txtDirectora.Size = New System.Drawing.Size(320, 20)
        Me.txtDirectora.TabIndex = 5
        '
        'lblTelefono
        '
        Me.lblTelefono.Location = New System.Drawing.Point(12, 171)
        Me.lblTelefono.Name = "lblTelefono"
        Me.lblTelefono.Size = New System.Drawing.Size(140, 20)
        Me.lblTelefono.Text = "Teléfono :"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(156, 168)
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.ReadOnly = True
        Me.txtTelefono.Size = New System.Drawing.Size(320, 20)
        Me.txtTelefono.TabIndex = 6
        '
        'lblExtension
        '
        Me.lblExtension.Location = New System.Drawing.Point(12, 197)
        Me.lblExtension.Name = "lblExtension"
        Me.lblExtension.Size = New System.Drawing.Size(140, 20)
        Me.lblExtension.Text = "Extensión :"
        '
        'txtExtension
        '
        Me.txtExtension.Location = New System.Drawing.Point(156, 194)
        Me.txtExtension.Name = "txtExtension"
        Me.txtExtension.ReadOnly = True
        Me.txtExtension.Size = New System.Drawing.Size(320, 20)
        Me.txtExtension.TabIndex = 7
        '
        'lblCorreo
        '
        Me.lblCorreo.Location = New System.Drawing.Point(12, 223)
        Me.lblCorreo.Name = "lblCorreo"
        Me.lblCorreo.Size = New System.Drawing.Size(140, 20)
        Me.lblCorreo.Text = "Correo Electrónico :"
        '
        'txtCorreo
        '
        Me.txtCorreo.Location = New System.Drawing.Point(156, 220)
        Me.txtCorreo.Name = "txtCorreo"
        Me.txtCorreo.ReadOnly = True
        Me.txtCorreo.Size = New System.Drawing.Size(320, 20)
        Me.txtCorreo.TabIndex = 8
        '
        'lblHorario
        '
        Me.lblHorario.Location = New System.Drawing.Point(12, 249)
        Me.lblHorario.Name = "lblHorario"
        Me.lblHorario.Size = New System.Drawing.Size(140, 20)
        Me.lblHorario.Text = "Horario :"
        '
        'txtHorario
        '
        Me.txtHorario.Location = New System.Drawing.Point(156, 246)
        Me.txtHorario.Name = "txtHorario"
        Me.txtHorario.ReadOnly = True
        Me.txtHorario.Size = New System.Drawing.Size(320, 20)
        Me.txtHorario.TabIndex = 9
        '
        'lblFinCiclo
        '
        Me.lblFinCiclo.Location = New System.Drawing.Point(12, 275)
        Me.lblFinCiclo.Name = "lblFinCiclo"
        Me.lblFinCiclo.Size = New System.Drawing.Size(140, 20)
        Me.lblFinCiclo.Text = "Fin de Ciclo :"
        '
        'txtFinCiclo
        '
        Me.txtFinCiclo.Location = New System.Drawing.Point(156, 272)
        Me.txtFinCiclo.Name = "txtFinCiclo"
        Me.txtFinCiclo.ReadOnly = True
        Me.txtFinCiclo.Size = New System.Drawing.Size(320, 20)
        Me.txtFinCiclo.TabIndex = 10
        '
        'lblCuentaDirectora
        '
        Me.lblCuentaDirectora.Location = New System.Drawing.Point(12, 301)
        Me.lblCuentaDirectora.Name = "lblCuentaDirectora"
        Me.lblCuentaDirectora.Size = New System.Drawing.Size(140, 20)
        Me.lblCuentaDirectora.Text = "Cuenta de la Directora :"
        '
        'txtCuentaDirectora
        '
        Me.txtCuentaDirectora.Location = New System.Drawing.Point(156, 298)
        Me.txtCuentaDirectora.Name = "txtCuentaDirectora"
        Me.txtCuentaDirectora.ReadOnly = True
        Me.txtCuentaDirectora.Size = New System.Drawing.Size(320, 20)
        Me.txtCuentaDirectora.TabIndex = 11
        '
        'btnActualizar
        '
        Me.btnActualizar.Location = New System.Drawing.Point(320, 332)
        Me.btnActualizar.Name = "btnActualizar"
        Me.btnActualizar.Size = New System.Drawing.Size(75, 23)
        Me.btnActualizar.TabIndex = 20
        Me.btnActualizar.Text = "&Actualizar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(401, 332)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 21
        Me.btnSalir.Text = "&Salir"
        '
        'frmGuarderia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(488, 364)
        Me.Controls.Add(Me.lblDelegacion)
        Me.Controls.Add(Me.txtDelegacion)
        Me.Controls.Add(Me.lblNumeroUnidad)
        Me.Controls.Add(Me.txtNumeroUnidad)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.lblCvePresupuestal)
        Me.Controls.Add(Me.txtCvePresupuestal)
        Me.Controls.Add(Me.lblLocalidad)
        Me.Controls.Add(Me.txtLocalidad)
        Me.Controls.Add(Me.lblDirectora)
        Me.Controls.Add(Me.txtDirectora)
        Me.Controls.Add(Me.lblTelefono)
        Me.Controls.Add(Me.txtTelefono)
        Me.Controls.Add(Me.lblExtension)
        Me.Controls.Add(Me.txtExtension)
        Me.Controls.Add(Me.lblCorreo)
        Me.Controls.Add(Me.txtCorreo)
        Me.Controls.Add(Me.lblHorario)
        Me.Controls.Add(Me.txtHorario)
        Me.Controls.Add(Me.lblFinCiclo)
        Me.Controls.Add(Me.txtFinCiclo)
        Me.Controls.Add(Me.lblCuentaDirectora)
        Me.Controls.Add(Me.txtCuentaDirectora)
        Me.Controls.Add(Me.btnActualizar)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmGuarderia"
        Me.Text = "Datos de la Guardería"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDelegacion As System.Windows.Forms.Label
    Friend WithEvents txtDelegacion As System.Windows.Forms.TextBox
    Friend WithEvents lblNumeroUnidad As System.Windows.Forms.Label
    Friend WithEvents txtNumeroUnidad As System.Windows.Forms.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents lblCvePresupuestal As System.Windows.Forms.Label
    Friend WithEvents txtCvePresupuestal As System.Windows.Forms.TextBox
    Friend WithEvents lblLocalidad As System.Windows.Forms.Label
    Friend WithEvents txtLocalidad As System.Windows.Forms.TextBox
    Friend WithEvents lblDirectora As System.Windows.Forms.Label
    Friend WithEvents txtDirectora As System.Windows.Forms.TextBox
    Friend WithEvents lblTelefono As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents lblExtension As System.Windows.Forms.Label
    Friend WithEvents txtExtension As System.Windows.Forms.TextBox
    Friend WithEvents lblCorreo As System.Windows.Forms.Label
    Friend WithEvents txtCorreo As System.Windows.Forms.TextBox
    Friend WithEvents lblHorario As System.Windows.Forms.Label
    Friend WithEvents txtHorario As System.Windows.Forms.TextBox
    Friend WithEvents lblFinCiclo As System.Windows.Forms.Label
    Friend WithEvents txtFinCiclo As System.Windows.Forms.TextBox
    Friend WithEvents lblCuentaDirectora As System.Windows.Forms.Label
    Friend WithEvents txtCuentaDirectora As System.Windows.Forms.TextBox
    Friend WithEvents btnActualizar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
