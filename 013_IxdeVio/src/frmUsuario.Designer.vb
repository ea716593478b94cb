<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsuario
    Inherits IxdeVio.AbstractForm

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
        Me.components = New System.ComponentModel.Container
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblNombre = New System.Windows.Forms.Label
        Me.lblAPaterno = New System.Windows.Forms.Label
        Me.lblAMaterno = New System.Windows.Forms.Label
        Me.lblLogin = New System.Windows.Forms.Label
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.txtApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.txtApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.txtLogin = New IxdeVio.TextValidator(Me.components)
        Me.btnBuscar = New System.Windows.Forms.Button
        Me.dgvUsuarios = New System.Windows.Forms.DataGridView
        Me.colLogin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAPaterno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAMaterno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPerfil = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvUsuarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblAPaterno)
        Me.GroupBox2.Controls.Add(Me.txtApellidoPaterno)
        Me.GroupBox2.Controls.Add(Me.lblAMaterno)
        Me.GroupBox2.Controls.Add(Me.txtApellidoMaterno)
        Me.GroupBox2.Controls.Add(Me.lblLogin)
        Me.GroupBox2.Controls.Add(Me.txtLogin)
        Me.GroupBox2.Controls.Add(Me.btnBuscar)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(576, 96)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
        '
        'lblNombre
        '
        Me.lblNombre.Location = New System.Drawing.Point(8, 20)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(100, 20)
        Me.lblNombre.Text = "Nombre :"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(112, 18)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(160, 20)
        Me.txtNombre.TabIndex = 1
        '
        'lblAPaterno
        '
        Me.lblAPaterno.Location = New System.Drawing.Point(288, 20)
        Me.lblAPaterno.Name = "lblAPaterno"
        Me.lblAPaterno.Size = New System.Drawing.Size(100, 20)
        Me.lblAPaterno.Text = "Apellido Paterno :"
        '
        'txtApellidoPaterno
        '
        Me.txtApellidoPaterno.Location = New System.Drawing.Point(392, 18)
        Me.txtApellidoPaterno.Name = "txtApellidoPaterno"
        Me.txtApellidoPaterno.Size = New System.Drawing.Size(160, 20)
        Me.txtApellidoPaterno.TabIndex = 2
        '
        'lblAMaterno
        '
        Me.lblAMaterno.Location = New System.Drawing.Point(8, 48)
        Me.lblAMaterno.Name = "lblAMaterno"
        Me.lblAMaterno.Size = New System.Drawing.Size(100, 20)
        Me.lblAMaterno.Text = "Apellido Materno :"
        '
        'txtApellidoMaterno
        '
        Me.txtApellidoMaterno.Location = New System.Drawing.Point(112, 46)
        Me.txtApellidoMaterno.Name = "txtApellidoMaterno"
        Me.txtApellidoMaterno.Size = New System.Drawing.Size(160, 20)
        Me.txtApellidoMaterno.TabIndex = 3
        '
        'lblLogin
        '
        Me.lblLogin.Location = New System.Drawing.Point(288, 48)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(100, 20)
        Me.lblLogin.Text = "Login :"
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(392, 46)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(160, 20)
        Me.txtLogin.TabIndex = 4
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(477, 70)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(75, 23)
        Me.btnBuscar.TabIndex = 5
        Me.btnBuscar.Text = "&Buscar"
        '
        'dgvUsuarios
        '
        Me.dgvUsuarios.AllowUserToAddRows = False
        Me.dgvUsuarios.AllowUserToDeleteRows = False
        Me.dgvUsuarios.AutoGenerateColumns = False
        Me.dgvUsuarios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLogin, Me.colNombre, Me.colAPaterno, Me.colAMaterno, Me.colPerfil})
        Me.dgvUsuarios.Location = New System.Drawing.Point(8, 112)
        Me.dgvUsuarios.MultiSelect = False
        Me.dgvUsuarios.Name = "dgvUsuarios"
        Me.dgvUsuarios.ReadOnly = True
        Me.dgvUsuarios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUsuarios.Size = New System.Drawing.Size(576, 208)
        Me.dgvUsuarios.TabIndex = 6
        '
        'colLogin
        '
        Me.colLogin.HeaderText = "Login"
        Me.colLogin.Name = "colLogin"
        Me.colLogin.ReadOnly = True
        '
        'colNombre
        '
        Me.colNombre.HeaderText = "Nombre"
        Me.colNombre.Name = "colNombre"
        Me.colNombre.ReadOnly = True
        '
        'colAPaterno
        '
        Me.colAPaterno.HeaderText = "Apellido Paterno"
        Me.colAPaterno.Name = "colAPaterno"
        Me.colAPaterno.ReadOnly = True
        '
        'colAMaterno
        '
        Me.colAMaterno.HeaderText = "Apellido Materno"
        Me.colAMaterno.Name = "colAMaterno"
        Me.colAMaterno.ReadOnly = True
        '
        'colPerfil
        '
        Me.colPerfil.HeaderText = "Perfil"
        Me.colPerfil.Name = "colPerfil"
        Me.colPerfil.ReadOnly = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(428, 328)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 7
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(509, 328)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 8
        Me.btnSalir.Text = "&Salir"
        '
        'frmUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(592, 360)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.dgvUsuarios)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUsuario"
        Me.Text = "Buscar Usuario"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvUsuarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblAPaterno As System.Windows.Forms.Label
    Friend WithEvents lblAMaterno As System.Windows.Forms.Label
    Friend WithEvents lblLogin As System.Windows.Forms.Label
    Friend WithEvents txtNombre As IxdeVio.TextValidator
    Friend WithEvents txtApellidoPaterno As IxdeVio.TextValidator
    Friend WithEvents txtApellidoMaterno As IxdeVio.TextValidator
    Friend WithEvents txtLogin As IxdeVio.TextValidator
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents dgvUsuarios As System.Windows.Forms.DataGridView
    Friend WithEvents colLogin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAPaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAMaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPerfil As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
