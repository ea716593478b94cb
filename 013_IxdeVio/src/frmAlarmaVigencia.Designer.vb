<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaVigencia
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
        Me.btnVistaPrevia = New System.Windows.Forms.Button
        Me.txtEntradas = New System.Windows.Forms.TextBox
        Me.lblAsegurados = New System.Windows.Forms.Label
        Me.dgvAlarma = New System.Windows.Forms.DataGridView
        Me.sNSS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sCURP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dFechaUltimaVerificacion = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Enabled = False
        Me.btnVistaPrevia.Location = New System.Drawing.Point(566, 224)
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
        Me.txtEntradas.Location = New System.Drawing.Point(71, 226)
        Me.txtEntradas.Name = "txtEntradas"
        Me.txtEntradas.Size = New System.Drawing.Size(48, 20)
        Me.txtEntradas.TabIndex = 2
        Me.txtEntradas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAsegurados
        '
        Me.lblAsegurados.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAsegurados.Location = New System.Drawing.Point(0, 228)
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
        Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sNSS, Me.sCURP, Me.sNombre, Me.dFechaUltimaVerificacion})
        Me.dgvAlarma.Location = New System.Drawing.Point(0, 0)
        Me.dgvAlarma.Name = "dgvAlarma"
        Me.dgvAlarma.ReadOnly = True
        Me.dgvAlarma.Size = New System.Drawing.Size(654, 224)
        Me.dgvAlarma.TabIndex = 0
        '
        'sNSS
        '
        Me.sNSS.HeaderText = "NSS"
        Me.sNSS.Name = "sNSS"
        Me.sNSS.ReadOnly = True
        Me.sNSS.Width = 100
        '
        'sCURP
        '
        Me.sCURP.HeaderText = "CURP"
        Me.sCURP.Name = "sCURP"
        Me.sCURP.ReadOnly = True
        Me.sCURP.Width = 140
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 250
        '
        'dFechaUltimaVerificacion
        '
        Me.dFechaUltimaVerificacion.HeaderText = "Última Verificación"
        Me.dFechaUltimaVerificacion.Name = "dFechaUltimaVerificacion"
        Me.dFechaUltimaVerificacion.ReadOnly = True
        Me.dFechaUltimaVerificacion.Width = 120
        '
        'frmAlarmaVigencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(654, 248)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.txtEntradas)
        Me.Controls.Add(Me.lblAsegurados)
        Me.Controls.Add(Me.dgvAlarma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlarmaVigencia"
        Me.Text = "Tutores que faltan de verificar sus derechos"
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents txtEntradas As System.Windows.Forms.TextBox
    Friend WithEvents lblAsegurados As System.Windows.Forms.Label
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents sNSS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaUltimaVerificacion As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
