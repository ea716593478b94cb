<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaSinSalidas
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
        Me.btnVistaPrevia = New System.Windows.Forms.Button
        Me.txtSalidas = New System.Windows.Forms.TextBox
        Me.lblNinos = New System.Windows.Forms.Label
        Me.dgvAlarma = New System.Windows.Forms.DataGridView
        Me.dFecha = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescSala = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Enabled = False
        Me.btnVistaPrevia.Location = New System.Drawing.Point(520, 224)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(88, 24)
        Me.btnVistaPrevia.TabIndex = 3
        Me.btnVistaPrevia.Text = "&Vista previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'txtSalidas
        '
        Me.txtSalidas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSalidas.Enabled = False
        Me.txtSalidas.Location = New System.Drawing.Point(128, 226)
        Me.txtSalidas.Name = "txtSalidas"
        Me.txtSalidas.Size = New System.Drawing.Size(48, 20)
        Me.txtSalidas.TabIndex = 2
        Me.txtSalidas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNinos
        '
        Me.lblNinos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNinos.Location = New System.Drawing.Point(0, 228)
        Me.lblNinos.Name = "lblNinos"
        Me.lblNinos.Size = New System.Drawing.Size(128, 16)
        Me.lblNinos.TabIndex = 1
        Me.lblNinos.Text = "Niños por día sin salida :"
        '
        'dgvAlarma
        '
        Me.dgvAlarma.AllowUserToAddRows = False
        Me.dgvAlarma.AllowUserToDeleteRows = False
        Me.dgvAlarma.AllowUserToOrderColumns = True
        Me.dgvAlarma.AllowUserToResizeRows = False
        Me.dgvAlarma.AutoGenerateColumns = False
        Me.dgvAlarma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dFecha, Me.sCURPNino, Me.sNombreNino, Me.sDescSala})
        Me.dgvAlarma.Location = New System.Drawing.Point(0, 0)
        Me.dgvAlarma.Name = "dgvAlarma"
        Me.dgvAlarma.ReadOnly = True
        Me.dgvAlarma.Size = New System.Drawing.Size(608, 224)
        Me.dgvAlarma.TabIndex = 0
        '
        'dFecha
        '
        Me.dFecha.HeaderText = "Fecha"
        Me.dFecha.Name = "dFecha"
        Me.dFecha.ReadOnly = True
        Me.dFecha.Width = 70
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "CURP"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 140
        '
        'sNombreNino
        '
        Me.sNombreNino.HeaderText = "Nombre"
        Me.sNombreNino.Name = "sNombreNino"
        Me.sNombreNino.ReadOnly = True
        Me.sNombreNino.Width = 250
        '
        'sDescSala
        '
        Me.sDescSala.HeaderText = "Sala"
        Me.sDescSala.Name = "sDescSala"
        Me.sDescSala.ReadOnly = True
        Me.sDescSala.Width = 90
        '
        'frmAlarmaSinSalidas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(608, 248)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.txtSalidas)
        Me.Controls.Add(Me.lblNinos)
        Me.Controls.Add(Me.dgvAlarma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAlarmaSinSalidas"
        Me.Text = "Niños que no han salido de la guardería"
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents txtSalidas As System.Windows.Forms.TextBox
    Friend WithEvents lblNinos As System.Windows.Forms.Label
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents dFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSala As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
