<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscaProveedorRFC
    Inherits AbstractForm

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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtBuscadorRFC = New TextValidator(components)
        Me.lblBuscarPorRFC = New System.Windows.Forms.Label()
        Me.txtBuscadorGiro = New TextValidator(components)
        Me.lblBuscarPorGiro = New System.Windows.Forms.Label()
        Me.txtBuscadorEmpresa = New TextValidator(components)
        Me.lblBuscarPorEmpresa = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.dgvBuscaProveedor = New System.Windows.Forms.DataGridView()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.iCveCatProveedorColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cEmpresaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cGiroColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cRFCColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cCedEmpadronamientoColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvBuscaProveedor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtBuscadorRFC)
        Me.GroupBox2.Controls.Add(Me.lblBuscarPorRFC)
        Me.GroupBox2.Controls.Add(Me.txtBuscadorGiro)
        Me.GroupBox2.Controls.Add(Me.lblBuscarPorGiro)
        Me.GroupBox2.Controls.Add(Me.txtBuscadorEmpresa)
        Me.GroupBox2.Controls.Add(Me.lblBuscarPorEmpresa)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 278)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(632, 88)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
        '
        'txtBuscadorRFC
        '
        Me.txtBuscadorRFC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBuscadorRFC.Location = New System.Drawing.Point(405, 24)
        Me.txtBuscadorRFC.MaskSize = 27
        Me.txtBuscadorRFC.MaskType = TextValidator.Types.Texto
        Me.txtBuscadorRFC.Name = "txtBuscadorRFC"
        Me.txtBuscadorRFC.Pattern = Nothing
        Me.txtBuscadorRFC.Requerido = False
        Me.txtBuscadorRFC.Size = New System.Drawing.Size(200, 20)
        Me.txtBuscadorRFC.TabIndex = 3
        Me.txtBuscadorRFC.UpperCase = True
        '
        'lblBuscarPorRFC
        '
        Me.lblBuscarPorRFC.AutoSize = True
        Me.lblBuscarPorRFC.Location = New System.Drawing.Point(349, 24)
        Me.lblBuscarPorRFC.Name = "lblBuscarPorRFC"
        Me.lblBuscarPorRFC.Size = New System.Drawing.Size(31, 13)
        Me.lblBuscarPorRFC.TabIndex = 2
        Me.lblBuscarPorRFC.Text = "RFC:"
        '
        'txtBuscadorGiro
        '
        Me.txtBuscadorGiro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBuscadorGiro.Location = New System.Drawing.Point(116, 56)
        Me.txtBuscadorGiro.MaskSize = 27
        Me.txtBuscadorGiro.MaskType = TextValidator.Types.Texto
        Me.txtBuscadorGiro.Name = "txtBuscadorGiro"
        Me.txtBuscadorGiro.Pattern = Nothing
        Me.txtBuscadorGiro.Requerido = False
        Me.txtBuscadorGiro.Size = New System.Drawing.Size(200, 20)
        Me.txtBuscadorGiro.TabIndex = 5
        Me.txtBuscadorGiro.UpperCase = True
        '
        'lblBuscarPorGiro
        '
        Me.lblBuscarPorGiro.AutoSize = True
        Me.lblBuscarPorGiro.Location = New System.Drawing.Point(20, 56)
        Me.lblBuscarPorGiro.Name = "lblBuscarPorGiro"
        Me.lblBuscarPorGiro.Size = New System.Drawing.Size(29, 13)
        Me.lblBuscarPorGiro.TabIndex = 4
        Me.lblBuscarPorGiro.Text = "Giro:"
        '
        'txtBuscadorEmpresa
        '
        Me.txtBuscadorEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBuscadorEmpresa.Location = New System.Drawing.Point(116, 24)
        Me.txtBuscadorEmpresa.MaskSize = 27
        Me.txtBuscadorEmpresa.MaskType = TextValidator.Types.Texto
        Me.txtBuscadorEmpresa.Name = "txtBuscadorEmpresa"
        Me.txtBuscadorEmpresa.Pattern = Nothing
        Me.txtBuscadorEmpresa.Requerido = False
        Me.txtBuscadorEmpresa.Size = New System.Drawing.Size(200, 20)
        Me.txtBuscadorEmpresa.TabIndex = 1
        Me.txtBuscadorEmpresa.UpperCase = True
        '
        'lblBuscarPorEmpresa
        '
        Me.lblBuscarPorEmpresa.AutoSize = True
        Me.lblBuscarPorEmpresa.Location = New System.Drawing.Point(20, 24)
        Me.lblBuscarPorEmpresa.Name = "lblBuscarPorEmpresa"
        Me.lblBuscarPorEmpresa.Size = New System.Drawing.Size(51, 13)
        Me.lblBuscarPorEmpresa.TabIndex = 0
        Me.lblBuscarPorEmpresa.Text = "Empresa:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAceptar)
        Me.GroupBox1.Controls.Add(Me.dgvBuscaProveedor)
        Me.GroupBox1.Controls.Add(Me.btnSalir)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(632, 264)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(461, 235)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'dgvBuscaProveedor
        '
        Me.dgvBuscaProveedor.AllowUserToAddRows = False
        Me.dgvBuscaProveedor.AllowUserToDeleteRows = False
        Me.dgvBuscaProveedor.AllowUserToOrderColumns = True
        Me.dgvBuscaProveedor.AllowUserToResizeRows = False
        Me.dgvBuscaProveedor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBuscaProveedor.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.iCveCatProveedorColumn, Me.cEmpresaColumn, Me.cGiroColumn, Me.cRFCColumn, Me.cCedEmpadronamientoColumn})
        Me.dgvBuscaProveedor.Location = New System.Drawing.Point(7, 16)
        Me.dgvBuscaProveedor.MultiSelect = False
        Me.dgvBuscaProveedor.Name = "dgvBuscaProveedor"
        Me.dgvBuscaProveedor.ReadOnly = True
        Me.dgvBuscaProveedor.RowHeadersVisible = False
        Me.dgvBuscaProveedor.RowTemplate.Height = 20
        Me.dgvBuscaProveedor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBuscaProveedor.Size = New System.Drawing.Size(618, 208)
        Me.dgvBuscaProveedor.TabIndex = 0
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
        'iCveCatProveedorColumn
        '
        Me.iCveCatProveedorColumn.DataPropertyName = "iCveCatProveedor"
        Me.iCveCatProveedorColumn.HeaderText = ""
        Me.iCveCatProveedorColumn.Name = "iCveCatProveedorColumn"
        Me.iCveCatProveedorColumn.ReadOnly = True
        Me.iCveCatProveedorColumn.Visible = False
        Me.iCveCatProveedorColumn.Width = 150
        '
        'cEmpresaColumn
        '
        Me.cEmpresaColumn.DataPropertyName = "cEmpresa"
        Me.cEmpresaColumn.HeaderText = "Empresa"
        Me.cEmpresaColumn.Name = "cEmpresaColumn"
        Me.cEmpresaColumn.ReadOnly = True
        Me.cEmpresaColumn.Width = 200
        '
        'cGiroColumn
        '
        Me.cGiroColumn.DataPropertyName = "cGiro"
        Me.cGiroColumn.HeaderText = "Giro"
        Me.cGiroColumn.Name = "cGiroColumn"
        Me.cGiroColumn.ReadOnly = True
        Me.cGiroColumn.Width = 150
        '
        'cRFCColumn
        '
        Me.cRFCColumn.DataPropertyName = "cRFC"
        Me.cRFCColumn.HeaderText = "RFC"
        Me.cRFCColumn.Name = "cRFCColumn"
        Me.cRFCColumn.ReadOnly = True
        '
        'cCedEmpadronamientoColumn
        '
        Me.cCedEmpadronamientoColumn.DataPropertyName = "cCedEmpadronamiento"
        Me.cCedEmpadronamientoColumn.HeaderText = "Ced. Empadronamiento"
        Me.cCedEmpadronamientoColumn.Name = "cCedEmpadronamientoColumn"
        Me.cCedEmpadronamientoColumn.ReadOnly = True
        Me.cCedEmpadronamientoColumn.Width = 140
        '
        'frmBuscaProveedorRFC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(650, 376)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscaProveedorRFC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Búsqueda de Proveedores"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvBuscaProveedor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBuscadorRFC As TextValidator
    Friend WithEvents lblBuscarPorRFC As System.Windows.Forms.Label
    Friend WithEvents txtBuscadorGiro As TextValidator
    Friend WithEvents lblBuscarPorGiro As System.Windows.Forms.Label
    Friend WithEvents txtBuscadorEmpresa As TextValidator
    Friend WithEvents lblBuscarPorEmpresa As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents dgvBuscaProveedor As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents iCveCatProveedorColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cEmpresaColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGiroColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRFCColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cCedEmpadronamientoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
