<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaAsegurado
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
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnImprime = New System.Windows.Forms.Button()
        Me.dgvAsegurados = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.txtNSS = New IxdeVio.TextValidator(Me.components)
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblNSS = New System.Windows.Forms.Label()
        Me.sCURP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sApellidoPaterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sApellidoMaterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sTelefono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDomicilio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCodigoPostal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescMunicipio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescEntidadFederativa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvAsegurados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSalir)
        Me.GroupBox1.Controls.Add(Me.btnImprime)
        Me.GroupBox1.Controls.Add(Me.dgvAsegurados)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(966, 336)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(885, 307)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnImprime
        '
        Me.btnImprime.Location = New System.Drawing.Point(799, 307)
        Me.btnImprime.Name = "btnImprime"
        Me.btnImprime.Size = New System.Drawing.Size(80, 23)
        Me.btnImprime.TabIndex = 1
        Me.btnImprime.Text = "&Vista Previa"
        Me.btnImprime.UseVisualStyleBackColor = True
        '
        'dgvAsegurados
        '
        Me.dgvAsegurados.AllowUserToAddRows = False
        Me.dgvAsegurados.AllowUserToDeleteRows = False
        Me.dgvAsegurados.AllowUserToOrderColumns = True
        Me.dgvAsegurados.AllowUserToResizeRows = False
        Me.dgvAsegurados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAsegurados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURP, Me.sApellidoPaterno, Me.sApellidoMaterno, Me.sNombre, Me.sTelefono, Me.sDomicilio, Me.sCodigoPostal, Me.sDescMunicipio, Me.sDescEntidadFederativa})
        Me.dgvAsegurados.Location = New System.Drawing.Point(8, 16)
        Me.dgvAsegurados.Name = "dgvAsegurados"
        Me.dgvAsegurados.ReadOnly = True
        Me.dgvAsegurados.Size = New System.Drawing.Size(952, 280)
        Me.dgvAsegurados.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.txtNSS)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.lblNSS)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 352)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(691, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(368, 16)
        Me.txtNombre.MaskSize = 27
        Me.txtNombre.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Pattern = Nothing
        Me.txtNombre.Requerido = False
        Me.txtNombre.Size = New System.Drawing.Size(216, 20)
        Me.txtNombre.TabIndex = 3
        Me.txtNombre.UpperCase = "True"
        '
        'txtNSS
        '
        Me.txtNSS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNSS.Location = New System.Drawing.Point(73, 16)
        Me.txtNSS.MaskSize = 27
        Me.txtNSS.MaskType = IxdeVio.TextValidator.Types.SSN
        Me.txtNSS.Name = "txtNSS"
        Me.txtNSS.Pattern = Nothing
        Me.txtNSS.Requerido = False
        Me.txtNSS.Size = New System.Drawing.Size(216, 20)
        Me.txtNSS.TabIndex = 1
        Me.txtNSS.UpperCase = "True"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(312, 16)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre :"
        '
        'lblNSS
        '
        Me.lblNSS.AutoSize = True
        Me.lblNSS.Location = New System.Drawing.Point(32, 18)
        Me.lblNSS.Name = "lblNSS"
        Me.lblNSS.Size = New System.Drawing.Size(35, 13)
        Me.lblNSS.TabIndex = 0
        Me.lblNSS.Text = "NSS :"
        '
        'sCURP
        '
        Me.sCURP.HeaderText = "CURP"
        Me.sCURP.Name = "sCURP"
        Me.sCURP.ReadOnly = True
        Me.sCURP.Width = 140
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
        Me.sTelefono.Width = 75
        '
        'sDomicilio
        '
        Me.sDomicilio.HeaderText = "Domicilio"
        Me.sDomicilio.Name = "sDomicilio"
        Me.sDomicilio.ReadOnly = True
        Me.sDomicilio.Width = 250
        '
        'sCodigoPostal
        '
        Me.sCodigoPostal.HeaderText = "CP"
        Me.sCodigoPostal.Name = "sCodigoPostal"
        Me.sCodigoPostal.ReadOnly = True
        Me.sCodigoPostal.Width = 50
        '
        'sDescMunicipio
        '
        Me.sDescMunicipio.HeaderText = "Municipio/Demarcación"
        Me.sDescMunicipio.Name = "sDescMunicipio"
        Me.sDescMunicipio.ReadOnly = True
        Me.sDescMunicipio.Width = 170
        '
        'sDescEntidadFederativa
        '
        Me.sDescEntidadFederativa.HeaderText = "Entidad Federativa"
        Me.sDescEntidadFederativa.Name = "sDescEntidadFederativa"
        Me.sDescEntidadFederativa.ReadOnly = True
        Me.sDescEntidadFederativa.Width = 170
        '
        'frmListaAsegurado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(986, 406)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaAsegurado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista de Tutores"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvAsegurados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvAsegurados As System.Windows.Forms.DataGridView
    Friend WithEvents btnImprime As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNSS As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNSS As TextValidator
    Friend WithEvents txtNombre As TextValidator
    Friend WithEvents sCURP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoPaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoMaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sTelefono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDomicilio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCodigoPostal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescMunicipio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescEntidadFederativa As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
