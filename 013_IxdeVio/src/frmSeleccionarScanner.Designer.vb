<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeleccionarScanner
    Inherits AbstractForm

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
        Me.lblModulos = New System.Windows.Forms.Label
        Me.lstScanners = New System.Windows.Forms.ListBox
        Me.btnActualizar = New System.Windows.Forms.Button
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblModulos
        '
        Me.lblModulos.Location = New System.Drawing.Point(12, 12)
        Me.lblModulos.Name = "lblModulos"
        Me.lblModulos.Size = New System.Drawing.Size(360, 20)
        '
        'lstScanners
        '
        Me.lstScanners.Location = New System.Drawing.Point(12, 36)
        Me.lstScanners.Name = "lstScanners"
        Me.lstScanners.Size = New System.Drawing.Size(360, 95)
        Me.lstScanners.TabIndex = 0
        '
        'btnActualizar
        '
        Me.btnActualizar.Location = New System.Drawing.Point(135, 140)
        Me.btnActualizar.Name = "btnActualizar"
        Me.btnActualizar.Size = New System.Drawing.Size(75, 23)
        Me.btnActualizar.TabIndex = 1
        Me.btnActualizar.Text = "Ac&tualizar"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(216, 140)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(297, 140)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        '
        'frmSeleccionarScanner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(384, 175)
        Me.Controls.Add(Me.lblModulos)
        Me.Controls.Add(Me.lstScanners)
        Me.Controls.Add(Me.btnActualizar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSeleccionarScanner"
        Me.Text = "Seleccionar Lector Biométrico"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblModulos As System.Windows.Forms.Label
    Friend WithEvents lstScanners As System.Windows.Forms.ListBox
    Friend WithEvents btnActualizar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
