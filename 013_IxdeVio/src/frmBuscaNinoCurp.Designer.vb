<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscaNinoCurp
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.dgvBuscaNinoCurp = New System.Windows.Forms.DataGridView()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCurp = New IxdeVio.TextValidator(Me.components)
        Me.lblCurp = New System.Windows.Forms.Label()
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblApellidoMaterno = New System.Windows.Forms.Label()
        Me.txtApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblApellidoPaterno = New System.Windows.Forms.Label()
        Me.sTipoTutor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCurpNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sApellidoPaterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sApellidoMaterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvBuscaNinoCurp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAceptar)
        Me.GroupBox1.Controls.Add(Me.dgvBuscaNinoCurp)
        Me.GroupBox1.Controls.Add(Me.btnSalir)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(634, 264)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(469, 236)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'dgvBuscaNinoCurp
        '
        Me.dgvBuscaNinoCurp.AutoGenerateColumns = False
        Me.dgvBuscaNinoCurp.AllowUserToAddRows = False
        Me.dgvBuscaNinoCurp.AllowUserToDeleteRows = False
        Me.dgvBuscaNinoCurp.AllowUserToOrderColumns = True
        Me.dgvBuscaNinoCurp.AllowUserToResizeRows = False
        Me.dgvBuscaNinoCurp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBuscaNinoCurp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sTipoTutor, Me.sCurpNino, Me.sApellidoPaterno, Me.sApellidoMaterno, Me.sNombre})
        Me.dgvBuscaNinoCurp.Location = New System.Drawing.Point(10, 16)
        Me.dgvBuscaNinoCurp.Name = "dgvBuscaNinoCurp"
        Me.dgvBuscaNinoCurp.ReadOnly = True
        Me.dgvBuscaNinoCurp.Size = New System.Drawing.Size(615, 208)
        Me.dgvBuscaNinoCurp.TabIndex = 0
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(550, 235)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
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
        Me.GroupBox2.Location = New System.Drawing.Point(8, 276)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(634, 88)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
        '
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Location = New System.Drawing.Point(400, 56)
        Me.txtCurp.MaskSize = 18
        Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.Texto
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
        Me.lblCurp.Location = New System.Drawing.Point(344, 56)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(55, 13)
        Me.lblCurp.TabIndex = 6
        Me.lblCurp.Text = "C.U.R.P. :"
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(400, 24)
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
        Me.lblNombre.Location = New System.Drawing.Point(344, 24)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre :"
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
        'lblApellidoPaterno
        '
        Me.lblApellidoPaterno.AutoSize = True
        Me.lblApellidoPaterno.Location = New System.Drawing.Point(16, 24)
        Me.lblApellidoPaterno.Name = "lblApellidoPaterno"
        Me.lblApellidoPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblApellidoPaterno.TabIndex = 0
        Me.lblApellidoPaterno.Text = "Apellido Paterno :"
        '
        'sTipoTutor
        '
        Me.sTipoTutor.HeaderText = "Tipo de Tutor"
        Me.sTipoTutor.Name = "sTipoTutor"
        Me.sTipoTutor.DataPropertyName = "sTipoTutor"
        Me.sTipoTutor.ReadOnly = True
        '
        'sCurpNino
        '
        Me.sCurpNino.HeaderText = "CURP Niño"
        Me.sCurpNino.Name = "sCurpNino"
        Me.sCurpNino.DataPropertyName = "sCurpNino"
        Me.sCurpNino.ReadOnly = True
        Me.sCurpNino.Width = 140
        '
        'sApellidoPaterno
        '
        Me.sApellidoPaterno.HeaderText = "Apellido Paterno"
        Me.sApellidoPaterno.Name = "sApellidoPaterno"
        Me.sApellidoPaterno.DataPropertyName = "sApellidoPaterno"
        Me.sApellidoPaterno.ReadOnly = True
        Me.sApellidoPaterno.Width = 130
        '
        'sApellidoMaterno
        '
        Me.sApellidoMaterno.HeaderText = "Apellido Materno"
        Me.sApellidoMaterno.Name = "sApellidoMaterno"
        Me.sApellidoMaterno.DataPropertyName = "sApellidoMaterno"
        Me.sApellidoMaterno.ReadOnly = True
        Me.sApellidoMaterno.Width = 130
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.DataPropertyName = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 150
        '
        'frmBuscaNinoCurp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(651, 376)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscaNinoCurp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Busqueda de Ninos por CURP"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvBuscaNinoCurp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvBuscaNinoCurp As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCurp As IxdeVio.TextValidator
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtNombre As IxdeVio.TextValidator
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtApellidoMaterno As IxdeVio.TextValidator
    Friend WithEvents lblApellidoMaterno As System.Windows.Forms.Label
    Friend WithEvents txtApellidoPaterno As IxdeVio.TextValidator
    Friend WithEvents lblApellidoPaterno As System.Windows.Forms.Label
    Friend WithEvents sTipoTutor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCurpNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoPaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoMaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
