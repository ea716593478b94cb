<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaEvaluacion
    Inherits IxdeVio.AbstractForm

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
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblNinos As System.Windows.Forms.Label
    Friend WithEvents dgvAlarma As System.Windows.Forms.DataGridView
    Friend WithEvents sNombreCompleto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDsTipoEvaluacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sExamenCompleto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dProgarmadoDel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dProgramadoAl As System.Windows.Forms.DataGridViewTextBoxColumn

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnVistaPrevia = New System.Windows.Forms.Button
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.lblNinos = New System.Windows.Forms.Label
        Me.dgvAlarma = New System.Windows.Forms.DataGridView
        Me.sNombreCompleto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDsTipoEvaluacion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sExamenCompleto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dProgarmadoDel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dProgramadoAl = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Enabled = False
        Me.btnVistaPrevia.Location = New System.Drawing.Point(804, 353)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(112, 23)
        Me.btnVistaPrevia.TabIndex = 3
        Me.btnVistaPrevia.Text = "&Vista previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'txtTotal
        '
        Me.txtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(121, 354)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(64, 20)
        Me.txtTotal.TabIndex = 2
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNinos
        '
        Me.lblNinos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNinos.Location = New System.Drawing.Point(1, 354)
        Me.lblNinos.Name = "lblNinos"
        Me.lblNinos.Size = New System.Drawing.Size(112, 23)
        Me.lblNinos.TabIndex = 1
        Me.lblNinos.Text = "Menores por Evaluar :"
        '
        'dgvAlarma
        '
        Me.dgvAlarma.AllowUserToAddRows = False
        Me.dgvAlarma.AllowUserToDeleteRows = False
        Me.dgvAlarma.AllowUserToOrderColumns = True
        Me.dgvAlarma.AllowUserToResizeRows = False
        Me.dgvAlarma.AutoGenerateColumns = False
        Me.dgvAlarma.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAlarma.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlarma.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sNombreCompleto, Me.sDsTipoEvaluacion, Me.sExamenCompleto, Me.dProgarmadoDel, Me.dProgramadoAl})
        Me.dgvAlarma.Location = New System.Drawing.Point(0, 0)
        Me.dgvAlarma.Name = "dgvAlarma"
        Me.dgvAlarma.ReadOnly = True
        Me.dgvAlarma.Size = New System.Drawing.Size(916, 352)
        Me.dgvAlarma.TabIndex = 0
        '
        'sNombreCompleto
        '
        Me.sNombreCompleto.HeaderText = "Nombre"
        Me.sNombreCompleto.Name = "sNombreCompleto"
        Me.sNombreCompleto.ReadOnly = True
        Me.sNombreCompleto.Width = 250
        '
        'sDsTipoEvaluacion
        '
        Me.sDsTipoEvaluacion.HeaderText = "Tipo Evaluación"
        Me.sDsTipoEvaluacion.Name = "sDsTipoEvaluacion"
        Me.sDsTipoEvaluacion.ReadOnly = True
        Me.sDsTipoEvaluacion.Width = 215
        '
        'sExamenCompleto
        '
        Me.sExamenCompleto.HeaderText = "Evaluación"
        Me.sExamenCompleto.Name = "sExamenCompleto"
        Me.sExamenCompleto.ReadOnly = True
        Me.sExamenCompleto.Width = 200
        '
        'dProgarmadoDel
        '
        Me.dProgarmadoDel.HeaderText = "Programado Del"
        Me.dProgarmadoDel.Name = "dProgarmadoDel"
        Me.dProgarmadoDel.ReadOnly = True
        Me.dProgarmadoDel.Width = 95
        '
        'dProgramadoAl
        '
        Me.dProgramadoAl.HeaderText = "Programado Al"
        Me.dProgramadoAl.Name = "dProgramadoAl"
        Me.dProgramadoAl.ReadOnly = True
        Me.dProgramadoAl.Width = 95
        '
        'frmAlarmaEvaluacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(916, 376)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblNinos)
        Me.Controls.Add(Me.dgvAlarma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlarmaEvaluacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evaluación del Desarrollo"
        CType(Me.dgvAlarma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
