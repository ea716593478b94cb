<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaBajasSINDO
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
        Me.btnVistaPrevia = New System.Windows.Forms.Button()
        Me.txtEntradas = New System.Windows.Forms.TextBox()
        Me.lblAsegurados = New System.Windows.Forms.Label()
        Me.dgvAlarma = New System.Windows.Forms.DataGridView()
        Me.sNSS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaBajaSINDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sUltimoDiaServicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iDiasRestantes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Enabled = False
        Me.btnVistaPrevia.Location = New System.Drawing.Point(551, 224)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(88, 24)
        Me.btnVistaPrevia.TabIndex = 3
        Me.btnVistaPrevia.Text = "&Vista previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'txtEntradas
        '
        Me.txtEntradas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtEntradas.Enabled = False
        Me.txtEntradas.Location = New System.Drawing.Point(72, 226)
        Me.txtEntradas.Name = "txtEntradas"
        Me.txtEntradas.Size = New System.Drawing.Size(48, 20)
        Me.txtEntradas.TabIndex = 2
        Me.txtEntradas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAsegurados
        '
        Me.lblAsegurados.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAsegurados.Location = New System.Drawing.Point(0, 226)
        Me.lblAsegurados.Name = "lblAsegurados"
        Me.lblAsegurados.Size = New System.Drawing.Size(72, 16)
        Me.lblAsegurados.TabIndex = 1
        Me.lblAsegurados.Text = "Tutores :"
        '
        'dgvAlarma
        '
        Me.dgvAlarma.AllowUserToAddRows = False
        Me.dgvAlarma.AllowUserToDeleteRows = False
        Me.dgvAlarma.AllowUserToOrderColumns = True
        Me.dgvAlarma.AllowUserToResizeRows = False
        Me.dgvAlarma.AutoGenerateColumns = False
        Me.dgvAlarma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sNSS, Me.sNombre, Me.dFechaBajaSINDO, Me.sUltimoDiaServicio, Me.iDiasRestantes})
        Me.dgvAlarma.Location = New System.Drawing.Point(0, 0)
        Me.dgvAlarma.Name = "dgvAlarma"
        Me.dgvAlarma.ReadOnly = True
        Me.dgvAlarma.Size = New System.Drawing.Size(639, 224)
        Me.dgvAlarma.TabIndex = 0
        '
        'sNSS
        '
        Me.sNSS.HeaderText = "NSS"
        Me.sNSS.Name = "sNSS"
        Me.sNSS.ReadOnly = True
        Me.sNSS.Width = 100
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 250
        '
        'dFechaBajaSINDO
        '
        Me.dFechaBajaSINDO.HeaderText = "Fecha Baja"
        Me.dFechaBajaSINDO.Name = "dFechaBajaSINDO"
        Me.dFechaBajaSINDO.ReadOnly = True
        Me.dFechaBajaSINDO.Width = 95
        '
        'sUltimoDiaServicio
        '
        Me.sUltimoDiaServicio.HeaderText = "Último Día"
        Me.sUltimoDiaServicio.Name = "sUltimoDiaServicio"
        Me.sUltimoDiaServicio.ReadOnly = True
        Me.sUltimoDiaServicio.Width = 95
        '
        'iDiasRestantes
        '
        Me.iDiasRestantes.HeaderText = "Restan"
        Me.iDiasRestantes.Name = "iDiasRestantes"
        Me.iDiasRestantes.ReadOnly = True
        Me.iDiasRestantes.Width = 55
        '
        'frmAlarmaBajasSINDO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(639, 248)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.txtEntradas)
        Me.Controls.Add(Me.lblAsegurados)
        Me.Controls.Add(Me.dgvAlarma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlarmaBajasSINDO"
        Me.Text = "Tutores en período de conservación de derechos"
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents txtEntradas As System.Windows.Forms.TextBox
    Friend WithEvents lblAsegurados As System.Windows.Forms.Label
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents sNSS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaBajaSINDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sUltimoDiaServicio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iDiasRestantes As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
