<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaProximosACumplirCuatro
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgvAlarmaProximosACumplirCuatro = New System.Windows.Forms.DataGridView
        Me.txtTotalNinos = New System.Windows.Forms.TextBox
        Me.lblTotalNinos = New System.Windows.Forms.Label
        Me.btnVistaPrevia = New System.Windows.Forms.Button
        CType(Me.dgvAlarmaProximosACumplirCuatro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvAlarmaProximosACumplirCuatro
        '
        Me.dgvAlarmaProximosACumplirCuatro.AllowUserToAddRows = False
        Me.dgvAlarmaProximosACumplirCuatro.AllowUserToDeleteRows = False
        Me.dgvAlarmaProximosACumplirCuatro.AllowUserToOrderColumns = True
        Me.dgvAlarmaProximosACumplirCuatro.AllowUserToResizeRows = False
        Me.dgvAlarmaProximosACumplirCuatro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAlarmaProximosACumplirCuatro.Location = New System.Drawing.Point(3, 3)
        Me.dgvAlarmaProximosACumplirCuatro.Name = "dgvAlarmaProximosACumplirCuatro"
        Me.dgvAlarmaProximosACumplirCuatro.Size = New System.Drawing.Size(960, 293)
        Me.dgvAlarmaProximosACumplirCuatro.TabIndex = 0
        '
        'txtTotalNinos
        '
        Me.txtTotalNinos.Enabled = False
        Me.txtTotalNinos.Location = New System.Drawing.Point(83, 302)
        Me.txtTotalNinos.Name = "txtTotalNinos"
        Me.txtTotalNinos.Size = New System.Drawing.Size(50, 20)
        Me.txtTotalNinos.TabIndex = 9
        '
        'lblTotalNinos
        '
        Me.lblTotalNinos.AutoSize = True
        Me.lblTotalNinos.Location = New System.Drawing.Point(0, 308)
        Me.lblTotalNinos.Name = "lblTotalNinos"
        Me.lblTotalNinos.Size = New System.Drawing.Size(77, 13)
        Me.lblTotalNinos.TabIndex = 8
        Me.lblTotalNinos.Text = "Total de niños:"
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Enabled = False
        Me.btnVistaPrevia.Location = New System.Drawing.Point(867, 303)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(88, 24)
        Me.btnVistaPrevia.TabIndex = 7
        Me.btnVistaPrevia.Text = "&Vista previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'frmAlarmaProximosACumplirCuatro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 339)
        Me.Controls.Add(Me.txtTotalNinos)
        Me.Controls.Add(Me.lblTotalNinos)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.dgvAlarmaProximosACumplirCuatro)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmAlarmaProximosACumplirCuatro"
        Me.Text = "Niños próximos a cumplir cuatro años de edad"
        CType(Me.dgvAlarmaProximosACumplirCuatro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvAlarmaProximosACumplirCuatro As System.Windows.Forms.DataGridView
    Friend WithEvents txtTotalNinos As System.Windows.Forms.TextBox
    Friend WithEvents lblTotalNinos As System.Windows.Forms.Label
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
End Class
