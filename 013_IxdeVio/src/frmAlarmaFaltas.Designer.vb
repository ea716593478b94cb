<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaFaltas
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
		Me.dgvAlarma = New System.Windows.Forms.DataGridView()
		Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.sNombreNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.sDescSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.iNumFaltas = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.lblNinos = New System.Windows.Forms.Label()
		Me.txtSalidas = New System.Windows.Forms.TextBox()
		CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout
		'
		'dgvAlarma
		'
		Me.dgvAlarma.AllowUserToAddRows = false
		Me.dgvAlarma.AllowUserToDeleteRows = false
		Me.dgvAlarma.AllowUserToOrderColumns = true
		Me.dgvAlarma.AllowUserToResizeRows = false
		Me.dgvAlarma.AutoGenerateColumns = false
		Me.dgvAlarma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino, Me.sNombreNino, Me.sDescSala, Me.iNumFaltas})
		Me.dgvAlarma.Location = New System.Drawing.Point(0, 0)
		Me.dgvAlarma.Name = "dgvAlarma"
		Me.dgvAlarma.ReadOnly = true
		Me.dgvAlarma.Size = New System.Drawing.Size(599, 224)
		Me.dgvAlarma.TabIndex = 0
		'
		'sCURPNino
		'
		Me.sCURPNino.HeaderText = "CURP"
		Me.sCURPNino.Name = "sCURPNino"
		Me.sCURPNino.ReadOnly = true
		Me.sCURPNino.Width = 140
		'
		'sNombreNino
		'
		Me.sNombreNino.HeaderText = "Nombre"
		Me.sNombreNino.Name = "sNombreNino"
		Me.sNombreNino.ReadOnly = true
		Me.sNombreNino.Width = 250
		'
		'sDescSala
		'
		Me.sDescSala.HeaderText = "Nombre Sala"
		Me.sDescSala.Name = "sDescSala"
		Me.sDescSala.ReadOnly = true
		Me.sDescSala.Width = 110
		'
		'iNumFaltas
		'
		Me.iNumFaltas.HeaderText = "No. Faltas"
		Me.iNumFaltas.Name = "iNumFaltas"
		Me.iNumFaltas.ReadOnly = true
		Me.iNumFaltas.Width = 55
		'
		'lblNinos
		'
		Me.lblNinos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
		Me.lblNinos.Location = New System.Drawing.Point(0, 228)
		Me.lblNinos.Name = "lblNinos"
		Me.lblNinos.Size = New System.Drawing.Size(136, 16)
		Me.lblNinos.TabIndex = 1
		Me.lblNinos.Text = "Niños con 3 faltas o más :"
		'
		'txtSalidas
		'
		Me.txtSalidas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
		Me.txtSalidas.Enabled = false
		Me.txtSalidas.Location = New System.Drawing.Point(130, 226)
		Me.txtSalidas.Name = "txtSalidas"
		Me.txtSalidas.Size = New System.Drawing.Size(48, 20)
		Me.txtSalidas.TabIndex = 2
		Me.txtSalidas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'frmAlarmaFaltas
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(599, 248)
		Me.Controls.Add(Me.txtSalidas)
		Me.Controls.Add(Me.lblNinos)
		Me.Controls.Add(Me.dgvAlarma)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "frmAlarmaFaltas"
		Me.Text = "Niños con 3 faltas consecutivas o más"
		CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents lblNinos As System.Windows.Forms.Label
    Friend WithEvents txtSalidas As System.Windows.Forms.TextBox
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iNumFaltas As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
