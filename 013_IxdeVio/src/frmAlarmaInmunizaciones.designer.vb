<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaInmunizaciones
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
        Me.btnVistaPrevia = New System.Windows.Forms.Button
        Me.txtEntradas = New System.Windows.Forms.TextBox
        Me.lblVacunasNinos = New System.Windows.Forms.Label
        Me.dgvAlarma = New System.Windows.Forms.DataGridView
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreCompleto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescDosis = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dFechaProg = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Enabled = False
        Me.btnVistaPrevia.Location = New System.Drawing.Point(600, 252)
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
        Me.txtEntradas.Location = New System.Drawing.Point(114, 256)
        Me.txtEntradas.Name = "txtEntradas"
        Me.txtEntradas.Size = New System.Drawing.Size(48, 20)
        Me.txtEntradas.TabIndex = 2
        Me.txtEntradas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVacunasNinos
        '
        Me.lblVacunasNinos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVacunasNinos.Location = New System.Drawing.Point(0, 258)
        Me.lblVacunasNinos.Name = "lblVacunasNinos"
        Me.lblVacunasNinos.Size = New System.Drawing.Size(118, 16)
        Me.lblVacunasNinos.TabIndex = 1
        Me.lblVacunasNinos.Text = "Vacunas de los niños :"
        '
        'dgvAlarma
        '
        Me.dgvAlarma.AllowUserToAddRows = False
        Me.dgvAlarma.AllowUserToDeleteRows = False
        Me.dgvAlarma.AllowUserToOrderColumns = True
        Me.dgvAlarma.AllowUserToResizeRows = False
        Me.dgvAlarma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino, Me.sNombreCompleto, Me.sDescDosis, Me.dFechaProg})
        Me.dgvAlarma.Location = New System.Drawing.Point(0, 0)
        Me.dgvAlarma.Name = "dgvAlarma"
        Me.dgvAlarma.ReadOnly = True
        Me.dgvAlarma.Size = New System.Drawing.Size(702, 250)
        Me.dgvAlarma.TabIndex = 0
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "CURP"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 140
        '
        'sNombreCompleto
        '
        Me.sNombreCompleto.HeaderText = "Nombre"
        Me.sNombreCompleto.Name = "sNombreCompleto"
        Me.sNombreCompleto.ReadOnly = True
        Me.sNombreCompleto.Width = 250
        '
        'sDescDosis
        '
        Me.sDescDosis.HeaderText = "Descripción"
        Me.sDescDosis.Name = "sDescDosis"
        Me.sDescDosis.ReadOnly = True
        Me.sDescDosis.Width = 160
        '
        'dFechaProg
        '
        Me.dFechaProg.HeaderText = "Día Programado"
        Me.dFechaProg.Name = "dFechaProg"
        Me.dFechaProg.ReadOnly = True
        Me.dFechaProg.Width = 90
        '
        'frmAlarmaInmunizaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(704, 278)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.txtEntradas)
        Me.Controls.Add(Me.lblVacunasNinos)
        Me.Controls.Add(Me.dgvAlarma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlarmaInmunizaciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Niños con vacunas pendientes de aplicarse"
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents txtEntradas As System.Windows.Forms.TextBox
    Friend WithEvents lblVacunasNinos As System.Windows.Forms.Label
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreCompleto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescDosis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaProg As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
