<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaEstimulacion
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgvAlarma = New System.Windows.Forms.DataGridView()
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sExamenSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDsArea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fPorcentaje = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaAplicacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblNinos = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvAlarma
        '
        Me.dgvAlarma.AllowUserToAddRows = False
        Me.dgvAlarma.AllowUserToDeleteRows = False
        Me.dgvAlarma.AllowUserToResizeRows = False
        Me.dgvAlarma.AutoGenerateColumns = False
        Me.dgvAlarma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino, Me.sNombre, Me.sExamenSala, Me.sDsArea, Me.fPorcentaje, Me.dFechaAplicacion})
        Me.dgvAlarma.Location = New System.Drawing.Point(0, 0)
        Me.dgvAlarma.Name = "dgvAlarma"
        Me.dgvAlarma.ReadOnly = True
        Me.dgvAlarma.Size = New System.Drawing.Size(800, 224)
        Me.dgvAlarma.TabIndex = 0
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "CURP"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 140
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 220
        '
        'sExamenSala
        '
        Me.sExamenSala.HeaderText = "Evaluación - Sala"
        Me.sExamenSala.Name = "sExamenSala"
        Me.sExamenSala.ReadOnly = True
        Me.sExamenSala.Width = 160
        '
        'sDsArea
        '
        Me.sDsArea.HeaderText = "Área"
        Me.sDsArea.Name = "sDsArea"
        Me.sDsArea.ReadOnly = True
        Me.sDsArea.Width = 120
        '
        'fPorcentaje
        '
        Me.fPorcentaje.HeaderText = "%"
        Me.fPorcentaje.Name = "fPorcentaje"
        Me.fPorcentaje.ReadOnly = True
        Me.fPorcentaje.Width = 55
        '
        'dFechaAplicacion
        '
        Me.dFechaAplicacion.HeaderText = "Fecha de Aplicación"
        Me.dFechaAplicacion.Name = "dFechaAplicacion"
        Me.dFechaAplicacion.ReadOnly = True
        Me.dFechaAplicacion.Width = 90
        '
        'lblNinos
        '
        Me.lblNinos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNinos.Location = New System.Drawing.Point(0, 228)
        Me.lblNinos.Name = "lblNinos"
        Me.lblNinos.Size = New System.Drawing.Size(136, 16)
        Me.lblNinos.TabIndex = 1
        Me.lblNinos.Text = "Áreas por estimular :"
        '
        'txtTotal
        '
        Me.txtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(130, 226)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(48, 20)
        Me.txtTotal.TabIndex = 2
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmAlarmaEstimulacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(800, 248)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblNinos)
        Me.Controls.Add(Me.dgvAlarma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlarmaEstimulacion"
        Me.Text = "Niños para el programa de estimulación"
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents lblNinos As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sExamenSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDsArea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fPorcentaje As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaAplicacion As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
