<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscaPersona
    Inherits IxdeVio.AbstractForm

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
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnSalir = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.dgvPersonas = New System.Windows.Forms.DataGridView
        Me.OIDPersona = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.strNombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.strAp_pat = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.strAp_mat = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.strEmail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dtFecAlta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtOID = New IxdeVio.TextValidator(Me.components)
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.txtApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.txtApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblOID = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.lblAMaterno = New System.Windows.Forms.Label
        Me.lblAPaterno = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvPersonas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSalir)
        Me.GroupBox1.Controls.Add(Me.btnAceptar)
        Me.GroupBox1.Controls.Add(Me.dgvPersonas)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(576, 264)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(480, 232)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(392, 232)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'dgvPersonas
        '
        Me.dgvPersonas.AllowUserToAddRows = False
        Me.dgvPersonas.AllowUserToDeleteRows = False
        Me.dgvPersonas.AllowUserToOrderColumns = True
        Me.dgvPersonas.AllowUserToResizeRows = False
        Me.dgvPersonas.AutoGenerateColumns = False
        Me.dgvPersonas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPersonas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OIDPersona, Me.strNombre, Me.strAp_pat, Me.strAp_mat, Me.strEmail, Me.dtFecAlta})
        Me.dgvPersonas.Location = New System.Drawing.Point(8, 16)
        Me.dgvPersonas.Name = "dgvPersonas"
        Me.dgvPersonas.ReadOnly = True
        Me.dgvPersonas.Size = New System.Drawing.Size(560, 208)
        Me.dgvPersonas.TabIndex = 0
        '
        'OIDPersona
        '
        Me.OIDPersona.HeaderText = "Clave"
        Me.OIDPersona.Name = "OIDPersona"
        Me.OIDPersona.ReadOnly = True
        Me.OIDPersona.Width = 75
        '
        'strNombre
        '
        Me.strNombre.HeaderText = "Nombre"
        Me.strNombre.Name = "strNombre"
        Me.strNombre.ReadOnly = True
        Me.strNombre.Width = 120
        '
        'strAp_pat
        '
        Me.strAp_pat.HeaderText = "Apellido Paterno"
        Me.strAp_pat.Name = "strAp_pat"
        Me.strAp_pat.ReadOnly = True
        Me.strAp_pat.Width = 130
        '
        'strAp_mat
        '
        Me.strAp_mat.HeaderText = "Apelllido Materno"
        Me.strAp_mat.Name = "strAp_mat"
        Me.strAp_mat.ReadOnly = True
        Me.strAp_mat.Width = 130
        '
        'strEmail
        '
        Me.strEmail.HeaderText = "Email"
        Me.strEmail.Name = "strEmail"
        Me.strEmail.ReadOnly = True
        Me.strEmail.Width = 60
        '
        'dtFecAlta
        '
        Me.dtFecAlta.HeaderText = "Fecha Alta"
        Me.dtFecAlta.Name = "dtFecAlta"
        Me.dtFecAlta.ReadOnly = True
        Me.dtFecAlta.Width = 70
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtOID)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.txtApellidoMaterno)
        Me.GroupBox2.Controls.Add(Me.txtApellidoPaterno)
        Me.GroupBox2.Controls.Add(Me.lblOID)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.lblAMaterno)
        Me.GroupBox2.Controls.Add(Me.lblAPaterno)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 280)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(576, 88)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
        '
        'txtOID
        '
        Me.txtOID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOID.Location = New System.Drawing.Point(352, 56)
        Me.txtOID.MaskSize = 27
        Me.txtOID.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtOID.Name = "txtOID"
        Me.txtOID.Pattern = Nothing
        Me.txtOID.Requerido = False
        Me.txtOID.Size = New System.Drawing.Size(80, 20)
        Me.txtOID.TabIndex = 7
        Me.txtOID.UpperCase = "True"
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(352, 24)
        Me.txtNombre.MaskSize = 27
        Me.txtNombre.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Pattern = Nothing
        Me.txtNombre.Requerido = False
        Me.txtNombre.Size = New System.Drawing.Size(160, 20)
        Me.txtNombre.TabIndex = 3
        Me.txtNombre.UpperCase = "True"
        '
        'txtApellidoMaterno
        '
        Me.txtApellidoMaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApellidoMaterno.Location = New System.Drawing.Point(104, 56)
        Me.txtApellidoMaterno.MaskSize = 27
        Me.txtApellidoMaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtApellidoMaterno.Name = "txtApellidoMaterno"
        Me.txtApellidoMaterno.Pattern = Nothing
        Me.txtApellidoMaterno.Requerido = False
        Me.txtApellidoMaterno.Size = New System.Drawing.Size(160, 20)
        Me.txtApellidoMaterno.TabIndex = 5
        Me.txtApellidoMaterno.UpperCase = "True"
        '
        'txtApellidoPaterno
        '
        Me.txtApellidoPaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApellidoPaterno.Location = New System.Drawing.Point(104, 24)
        Me.txtApellidoPaterno.MaskSize = 27
        Me.txtApellidoPaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtApellidoPaterno.Name = "txtApellidoPaterno"
        Me.txtApellidoPaterno.Pattern = Nothing
        Me.txtApellidoPaterno.Requerido = False
        Me.txtApellidoPaterno.Size = New System.Drawing.Size(160, 20)
        Me.txtApellidoPaterno.TabIndex = 1
        Me.txtApellidoPaterno.UpperCase = "True"
        '
        'lblOID
        '
        Me.lblOID.AutoSize = True
        Me.lblOID.Location = New System.Drawing.Point(296, 56)
        Me.lblOID.Name = "lblOID"
        Me.lblOID.Size = New System.Drawing.Size(32, 13)
        Me.lblOID.TabIndex = 6
        Me.lblOID.Text = "OID :"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(296, 24)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre :"
        '
        'lblAMaterno
        '
        Me.lblAMaterno.AutoSize = True
        Me.lblAMaterno.Location = New System.Drawing.Point(8, 56)
        Me.lblAMaterno.Name = "lblAMaterno"
        Me.lblAMaterno.Size = New System.Drawing.Size(92, 13)
        Me.lblAMaterno.TabIndex = 4
        Me.lblAMaterno.Text = "Apellido Materno :"
        '
        'lblAPaterno
        '
        Me.lblAPaterno.AutoSize = True
        Me.lblAPaterno.Location = New System.Drawing.Point(8, 24)
        Me.lblAPaterno.Name = "lblAPaterno"
        Me.lblAPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblAPaterno.TabIndex = 0
        Me.lblAPaterno.Text = "Apellido Paterno :"
        '
        'frmBuscaPersona
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(592, 375)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscaPersona"
        Me.Text = "Buscar Persona"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvPersonas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvPersonas As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAPaterno As System.Windows.Forms.Label
    Friend WithEvents lblAMaterno As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblOID As System.Windows.Forms.Label
    Friend WithEvents txtApellidoPaterno As IxdeVio.TextValidator
    Friend WithEvents txtApellidoMaterno As IxdeVio.TextValidator
    Friend WithEvents txtNombre As IxdeVio.TextValidator
    Friend WithEvents txtOID As IxdeVio.TextValidator
    Friend WithEvents OIDPersona As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents strNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents strAp_pat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents strAp_mat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents strEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dtFecAlta As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
