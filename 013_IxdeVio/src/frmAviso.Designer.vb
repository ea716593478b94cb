<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAviso
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbTipoAviso = New System.Windows.Forms.PictureBox
        Me.lblTipoAviso = New System.Windows.Forms.Label
        Me.lblTituloAviso = New System.Windows.Forms.Label
        Me.lblTextoAviso = New System.Windows.Forms.Label
        Me.lblTextoSubAviso = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        CType(Me.pbTipoAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbTipoAviso
        '
        Me.pbTipoAviso.Location = New System.Drawing.Point(12, 12)
        Me.pbTipoAviso.Name = "pbTipoAviso"
        Me.pbTipoAviso.Size = New System.Drawing.Size(64, 64)
        Me.pbTipoAviso.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbTipoAviso.TabStop = False
        '
        'lblTipoAviso
        '
        Me.lblTipoAviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTipoAviso.ForeColor = System.Drawing.Color.Red
        Me.lblTipoAviso.Location = New System.Drawing.Point(88, 12)
        Me.lblTipoAviso.Name = "lblTipoAviso"
        Me.lblTipoAviso.Size = New System.Drawing.Size(380, 24)
        '
        'lblTituloAviso
        '
        Me.lblTituloAviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloAviso.Location = New System.Drawing.Point(88, 40)
        Me.lblTituloAviso.Name = "lblTituloAviso"
        Me.lblTituloAviso.Size = New System.Drawing.Size(380, 24)
        '
        'lblTextoAviso
        '
        Me.lblTextoAviso.Location = New System.Drawing.Point(12, 88)
        Me.lblTextoAviso.Name = "lblTextoAviso"
        Me.lblTextoAviso.Size = New System.Drawing.Size(456, 120)
        '
        'lblTextoSubAviso
        '
        Me.lblTextoSubAviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Italic)
        Me.lblTextoSubAviso.Location = New System.Drawing.Point(12, 212)
        Me.lblTextoSubAviso.Name = "lblTextoSubAviso"
        Me.lblTextoSubAviso.Size = New System.Drawing.Size(456, 48)
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(312, 268)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 0
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(393, 268)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 1
        Me.btnCancelar.Text = "&Cancelar"
        '
        'frmAviso
        '
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnCancelar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(480, 300)
        Me.Controls.Add(Me.pbTipoAviso)
        Me.Controls.Add(Me.lblTipoAviso)
        Me.Controls.Add(Me.lblTituloAviso)
        Me.Controls.Add(Me.lblTextoAviso)
        Me.Controls.Add(Me.lblTextoSubAviso)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAviso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aviso"
        CType(Me.pbTipoAviso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbTipoAviso As System.Windows.Forms.PictureBox
    Friend WithEvents lblTipoAviso As System.Windows.Forms.Label
    Friend WithEvents lblTituloAviso As System.Windows.Forms.Label
    Friend WithEvents lblTextoAviso As System.Windows.Forms.Label
    Friend WithEvents lblTextoSubAviso As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
