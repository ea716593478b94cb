<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscaAsegurado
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
        Me.components = New System.ComponentModel.Container()
        Me.txtNSS = New IxdeVio.TextValidator(Me.components)
        Me.lblNSS = New System.Windows.Forms.Label()
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblApellidoMaterno = New System.Windows.Forms.Label()
        Me.txtApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblApellidoPaterno = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.dgvAsegurados = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.sNSS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sApellidoPaterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sApellidoMaterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sTelefono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDomicilio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCodigoPostal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescMunicipio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescEntidadFederativa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvAsegurados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNSS
        '
        Me.txtNSS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNSS.Location = New System.Drawing.Point(431, 56)
        Me.txtNSS.MaskSize = 27
        Me.txtNSS.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNSS.MaxLength = 18
        Me.txtNSS.Name = "txtNSS"
        Me.txtNSS.Pattern = Nothing
        Me.txtNSS.Requerido = False
        Me.txtNSS.Size = New System.Drawing.Size(200, 20)
        Me.txtNSS.TabIndex = 7
        Me.txtNSS.UpperCase = "True"
        '
        'lblNSS
        '
        Me.lblNSS.AutoSize = True
        Me.lblNSS.Location = New System.Drawing.Point(375, 56)
        Me.lblNSS.Name = "lblNSS"
        Me.lblNSS.Size = New System.Drawing.Size(44, 13)
        Me.lblNSS.TabIndex = 6
        Me.lblNSS.Text = "N.S.S. :"
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(431, 24)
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
        Me.lblNombre.Location = New System.Drawing.Point(375, 24)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtNSS)
        Me.GroupBox2.Controls.Add(Me.lblNSS)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.txtApellidoMaterno)
        Me.GroupBox2.Controls.Add(Me.lblApellidoMaterno)
        Me.GroupBox2.Controls.Add(Me.txtApellidoPaterno)
        Me.GroupBox2.Controls.Add(Me.lblApellidoPaterno)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 334)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(751, 88)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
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
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(744, 289)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(842, 289)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'dgvAsegurados
        '
        Me.dgvAsegurados.AllowUserToAddRows = False
        Me.dgvAsegurados.AllowUserToDeleteRows = False
        Me.dgvAsegurados.AllowUserToOrderColumns = True
        Me.dgvAsegurados.AllowUserToResizeRows = False
        Me.dgvAsegurados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAsegurados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sNSS, Me.sApellidoPaterno, Me.sApellidoMaterno, Me.sNombre, Me.sTelefono, Me.sDomicilio, Me.sCodigoPostal, Me.sDescMunicipio, Me.sDescEntidadFederativa})
        Me.dgvAsegurados.Location = New System.Drawing.Point(8, 16)
        Me.dgvAsegurados.Name = "dgvAsegurados"
        Me.dgvAsegurados.ReadOnly = True
        Me.dgvAsegurados.Size = New System.Drawing.Size(909, 267)
        Me.dgvAsegurados.TabIndex = 1
        Me.dgvAsegurados.AutoGenerateColumns = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAceptar)
        Me.GroupBox1.Controls.Add(Me.dgvAsegurados)
        Me.GroupBox1.Controls.Add(Me.btnSalir)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(923, 318)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'sNSS
        '
        Me.sNSS.HeaderText = "NSS"
        Me.sNSS.Name = "sNSS"
        Me.sNSS.ReadOnly = True
        Me.sNSS.Width = 80
        '
        'sApellidoPaterno
        '
        Me.sApellidoPaterno.HeaderText = "Apellido Paterno"
        Me.sApellidoPaterno.Name = "sApellidoPaterno"
        Me.sApellidoPaterno.ReadOnly = True
        Me.sApellidoPaterno.Width = 130
        '
        'sApellidoMaterno
        '
        Me.sApellidoMaterno.HeaderText = "Apellido Materno"
        Me.sApellidoMaterno.Name = "sApellidoMaterno"
        Me.sApellidoMaterno.ReadOnly = True
        Me.sApellidoMaterno.Width = 130
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 150
        '
        'sTelefono
        '
        Me.sTelefono.HeaderText = "Teléfono"
        Me.sTelefono.Name = "sTelefono"
        Me.sTelefono.ReadOnly = True
        Me.sTelefono.Width = 120
        '
        'sDomicilio
        '
        Me.sDomicilio.HeaderText = "Domicilio"
        Me.sDomicilio.Name = "sDomicilio"
        Me.sDomicilio.ReadOnly = True
        Me.sDomicilio.Width = 170
        '
        'sCodigoPostal
        '
        Me.sCodigoPostal.HeaderText = "CP"
        Me.sCodigoPostal.Name = "sCodigoPostal"
        Me.sCodigoPostal.ReadOnly = True
        Me.sCodigoPostal.Width = 45
        '
        'sDescMunicipio
        '
        Me.sDescMunicipio.HeaderText = "Municipio"
        Me.sDescMunicipio.Name = "sDescMunicipio"
        Me.sDescMunicipio.ReadOnly = True
        Me.sDescMunicipio.Width = 130
        '
        'sDescEntidadFederativa
        '
        Me.sDescEntidadFederativa.HeaderText = "EntidadFederativa"
        Me.sDescEntidadFederativa.Name = "sDescEntidadFederativa"
        Me.sDescEntidadFederativa.ReadOnly = True
        Me.sDescEntidadFederativa.Width = 130
        '
        'frmBuscaAsegurado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(944, 434)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscaAsegurado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NSS Tutores"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvAsegurados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtNSS As IxdeVio.TextValidator
    Friend WithEvents lblNSS As System.Windows.Forms.Label
    Friend WithEvents txtNombre As IxdeVio.TextValidator
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtApellidoMaterno As IxdeVio.TextValidator
    Friend WithEvents lblApellidoMaterno As System.Windows.Forms.Label
    Friend WithEvents txtApellidoPaterno As IxdeVio.TextValidator
    Friend WithEvents lblApellidoPaterno As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents dgvAsegurados As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents sNSS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoPaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoMaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sTelefono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDomicilio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCodigoPostal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescMunicipio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescEntidadFederativa As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
