Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscaNino
    Inherits AbstractForm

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
        Me.components = New System.ComponentModel.Container
        Me.txtCurp = New IxdeVio.TextValidator(Me.components)
        Me.lblCurp = New System.Windows.Forms.Label
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblNombre = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.dgvNinos = New System.Windows.Forms.DataGridView
        Me.sCurpNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreCompleto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnSalir = New System.Windows.Forms.Button
        Me.txtApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblApellidoMaterno = New System.Windows.Forms.Label
        Me.txtApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblApellidoPaterno = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvNinos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Location = New System.Drawing.Point(384, 56)
        Me.txtCurp.MaskSize = 10
        Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtCurp.MaxLength = 18
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Pattern = Nothing
        Me.txtCurp.Requerido = False
        Me.txtCurp.Size = New System.Drawing.Size(200, 20)
        Me.txtCurp.TabIndex = 7
        Me.txtCurp.UpperCase = "True"
        '
        'lblCurp
        '
        Me.lblCurp.AutoSize = True
        Me.lblCurp.Location = New System.Drawing.Point(328, 56)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(55, 13)
        Me.lblCurp.TabIndex = 6
        Me.lblCurp.Text = "C.U.R.P. :"
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(384, 24)
        Me.txtNombre.MaskSize = 27
        Me.txtNombre.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Pattern = Nothing
        Me.txtNombre.Requerido = False
        Me.txtNombre.Size = New System.Drawing.Size(200, 20)
        Me.txtNombre.TabIndex = 3
        Me.txtNombre.UpperCase = "True"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(328, 24)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAceptar)
        Me.GroupBox1.Controls.Add(Me.dgvNinos)
        Me.GroupBox1.Controls.Add(Me.btnSalir)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(608, 264)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(418, 234)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'dgvNinos
        '
        Me.dgvNinos.AllowUserToAddRows = False
        Me.dgvNinos.AllowUserToDeleteRows = False
        Me.dgvNinos.AllowUserToOrderColumns = True
        Me.dgvNinos.AllowUserToResizeRows = False
        Me.dgvNinos.AutoGenerateColumns = False
        Me.dgvNinos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNinos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCurpNino, Me.sNombreCompleto})
        Me.dgvNinos.Location = New System.Drawing.Point(8, 16)
        Me.dgvNinos.Name = "dgvNinos"
        Me.dgvNinos.ReadOnly = True
        Me.dgvNinos.Size = New System.Drawing.Size(592, 208)
        Me.dgvNinos.TabIndex = 0
        '
        'sCurpNino
        '
        Me.sCurpNino.HeaderText = "CURP"
        Me.sCurpNino.Name = "sCurpNino"
        Me.sCurpNino.ReadOnly = True
        Me.sCurpNino.Width = 150
        '
        'sNombreCompleto
        '
        Me.sNombreCompleto.HeaderText = "Nombre"
        Me.sNombreCompleto.Name = "sNombreCompleto"
        Me.sNombreCompleto.ReadOnly = True
        Me.sNombreCompleto.Width = 280
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(507, 234)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'txtApellidoMaterno
        '
        Me.txtApellidoMaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApellidoMaterno.Location = New System.Drawing.Point(112, 56)
        Me.txtApellidoMaterno.MaskSize = 27
        Me.txtApellidoMaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtApellidoMaterno.Name = "txtApellidoMaterno"
        Me.txtApellidoMaterno.Pattern = Nothing
        Me.txtApellidoMaterno.Requerido = False
        Me.txtApellidoMaterno.Size = New System.Drawing.Size(200, 20)
        Me.txtApellidoMaterno.TabIndex = 5
        Me.txtApellidoMaterno.UpperCase = "True"
        '
        'lblApellidoMaterno
        '
        Me.lblApellidoMaterno.AutoSize = True
        Me.lblApellidoMaterno.Location = New System.Drawing.Point(16, 56)
        Me.lblApellidoMaterno.Name = "lblApellidoMaterno"
        Me.lblApellidoMaterno.Size = New System.Drawing.Size(92, 13)
        Me.lblApellidoMaterno.TabIndex = 4
        Me.lblApellidoMaterno.Text = "Apellido Materno :"
        '
        'txtApellidoPaterno
        '
        Me.txtApellidoPaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApellidoPaterno.Location = New System.Drawing.Point(112, 24)
        Me.txtApellidoPaterno.MaskSize = 27
        Me.txtApellidoPaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtApellidoPaterno.Name = "txtApellidoPaterno"
        Me.txtApellidoPaterno.Pattern = Nothing
        Me.txtApellidoPaterno.Requerido = False
        Me.txtApellidoPaterno.Size = New System.Drawing.Size(200, 20)
        Me.txtApellidoPaterno.TabIndex = 1
        Me.txtApellidoPaterno.UpperCase = "True"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCurp)
        Me.GroupBox2.Controls.Add(Me.lblCurp)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.txtApellidoMaterno)
        Me.GroupBox2.Controls.Add(Me.lblApellidoMaterno)
        Me.GroupBox2.Controls.Add(Me.txtApellidoPaterno)
        Me.GroupBox2.Controls.Add(Me.lblApellidoPaterno)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 278)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(608, 88)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
        '
        'lblApellidoPaterno
        '
        Me.lblApellidoPaterno.AutoSize = True
        Me.lblApellidoPaterno.Location = New System.Drawing.Point(16, 24)
        Me.lblApellidoPaterno.Name = "lblApellidoPaterno"
        Me.lblApellidoPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblApellidoPaterno.TabIndex = 0
        Me.lblApellidoPaterno.Text = "Apellido Paterno :"
        '
        'frmBuscaNino
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(626, 376)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscaNino"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Buscar Niños"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvNinos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtCurp As IxdeVio.TextValidator
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtNombre As IxdeVio.TextValidator
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents dgvNinos As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents txtApellidoMaterno As IxdeVio.TextValidator
    Friend WithEvents lblApellidoMaterno As System.Windows.Forms.Label
    Friend WithEvents txtApellidoPaterno As IxdeVio.TextValidator
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblApellidoPaterno As System.Windows.Forms.Label
    Friend WithEvents sCurpNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreCompleto As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
