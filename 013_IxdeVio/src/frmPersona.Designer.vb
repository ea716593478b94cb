<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPersona
    Inherits IxdeVio.AbstractForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dtFechaAltaPersona = New System.Windows.Forms.DateTimePicker
        Me.txtEmailPersona = New System.Windows.Forms.TextBox
        Me.txtAMaternoPersona = New System.Windows.Forms.TextBox
        Me.txtAPaternoPersona = New System.Windows.Forms.TextBox
        Me.txtNombrePersona = New System.Windows.Forms.TextBox
        Me.txtOIDPersona = New System.Windows.Forms.TextBox
        Me.lblFechaAlta = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me.lblAMaterno = New System.Windows.Forms.Label
        Me.lblAPaterno = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.lblClave = New System.Windows.Forms.Label
        Me.btnEliminar = New System.Windows.Forms.Button
        Me.btnAgregar = New System.Windows.Forms.Button
        Me.btnModificar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtFechaAltaPersona)
        Me.GroupBox1.Controls.Add(Me.txtEmailPersona)
        Me.GroupBox1.Controls.Add(Me.txtAMaternoPersona)
        Me.GroupBox1.Controls.Add(Me.txtAPaternoPersona)
        Me.GroupBox1.Controls.Add(Me.txtNombrePersona)
        Me.GroupBox1.Controls.Add(Me.txtOIDPersona)
        Me.GroupBox1.Controls.Add(Me.lblFechaAlta)
        Me.GroupBox1.Controls.Add(Me.lblEmail)
        Me.GroupBox1.Controls.Add(Me.lblAMaterno)
        Me.GroupBox1.Controls.Add(Me.lblAPaterno)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Controls.Add(Me.lblClave)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 192)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "       "
        '
        'dtFechaAltaPersona
        '
        Me.dtFechaAltaPersona.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFechaAltaPersona.Location = New System.Drawing.Point(121, 152)
        Me.dtFechaAltaPersona.Name = "dtFechaAltaPersona"
        Me.dtFechaAltaPersona.Size = New System.Drawing.Size(88, 20)
        Me.dtFechaAltaPersona.TabIndex = 11
        '
        'txtEmailPersona
        '
        Me.txtEmailPersona.Location = New System.Drawing.Point(121, 128)
        Me.txtEmailPersona.Name = "txtEmailPersona"
        Me.txtEmailPersona.Size = New System.Drawing.Size(192, 20)
        Me.txtEmailPersona.TabIndex = 9
        '
        'txtAMaternoPersona
        '
        Me.txtAMaternoPersona.Location = New System.Drawing.Point(121, 104)
        Me.txtAMaternoPersona.Name = "txtAMaternoPersona"
        Me.txtAMaternoPersona.Size = New System.Drawing.Size(192, 20)
        Me.txtAMaternoPersona.TabIndex = 7
        '
        'txtAPaternoPersona
        '
        Me.txtAPaternoPersona.Location = New System.Drawing.Point(121, 80)
        Me.txtAPaternoPersona.Name = "txtAPaternoPersona"
        Me.txtAPaternoPersona.Size = New System.Drawing.Size(192, 20)
        Me.txtAPaternoPersona.TabIndex = 5
        '
        'txtNombrePersona
        '
        Me.txtNombrePersona.Location = New System.Drawing.Point(121, 56)
        Me.txtNombrePersona.Name = "txtNombrePersona"
        Me.txtNombrePersona.Size = New System.Drawing.Size(192, 20)
        Me.txtNombrePersona.TabIndex = 3
        '
        'txtOIDPersona
        '
        Me.txtOIDPersona.Location = New System.Drawing.Point(121, 24)
        Me.txtOIDPersona.Name = "txtOIDPersona"
        Me.txtOIDPersona.Size = New System.Drawing.Size(88, 20)
        Me.txtOIDPersona.TabIndex = 1
        '
        'lblFechaAlta
        '
        Me.lblFechaAlta.AutoSize = True
        Me.lblFechaAlta.Location = New System.Drawing.Point(15, 152)
        Me.lblFechaAlta.Name = "lblFechaAlta"
        Me.lblFechaAlta.Size = New System.Drawing.Size(79, 13)
        Me.lblFechaAlta.TabIndex = 10
        Me.lblFechaAlta.Text = "Fecha de Alta :"
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(15, 128)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 13)
        Me.lblEmail.TabIndex = 8
        Me.lblEmail.Text = "Correo Electrónico :"
        '
        'lblAMaterno
        '
        Me.lblAMaterno.AutoSize = True
        Me.lblAMaterno.Location = New System.Drawing.Point(15, 104)
        Me.lblAMaterno.Name = "lblAMaterno"
        Me.lblAMaterno.Size = New System.Drawing.Size(92, 13)
        Me.lblAMaterno.TabIndex = 6
        Me.lblAMaterno.Text = "Apellido Materno :"
        '
        'lblAPaterno
        '
        Me.lblAPaterno.AutoSize = True
        Me.lblAPaterno.Location = New System.Drawing.Point(15, 80)
        Me.lblAPaterno.Name = "lblAPaterno"
        Me.lblAPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblAPaterno.TabIndex = 4
        Me.lblAPaterno.Text = "Apellido Paterno :"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(15, 56)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre :"
        '
        'lblClave
        '
        Me.lblClave.AutoSize = True
        Me.lblClave.BackColor = System.Drawing.Color.White
        Me.lblClave.Location = New System.Drawing.Point(15, 24)
        Me.lblClave.Name = "lblClave"
        Me.lblClave.Size = New System.Drawing.Size(40, 13)
        Me.lblClave.TabIndex = 0
        Me.lblClave.Text = "Clave :"
        '
        'btnEliminar
        '
        Me.btnEliminar.Location = New System.Drawing.Point(101, 224)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(75, 23)
        Me.btnEliminar.TabIndex = 2
        Me.btnEliminar.Text = "&Eliminar"
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(19, 224)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(76, 23)
        Me.btnAgregar.TabIndex = 1
        Me.btnAgregar.Text = "&Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(182, 224)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 3
        Me.btnModificar.Text = "&Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(261, 224)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Ca&ncelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmPersona
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(354, 255)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnAgregar)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPersona"
        Me.Opacity = 0.8
        Me.Text = "Agregar Personas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblClave As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblAPaterno As System.Windows.Forms.Label
    Friend WithEvents lblAMaterno As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblFechaAlta As System.Windows.Forms.Label
    Friend WithEvents txtOIDPersona As System.Windows.Forms.TextBox
    Friend WithEvents txtNombrePersona As System.Windows.Forms.TextBox
    Friend WithEvents txtAPaternoPersona As System.Windows.Forms.TextBox
    Friend WithEvents txtAMaternoPersona As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailPersona As System.Windows.Forms.TextBox
    Friend WithEvents dtFechaAltaPersona As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
