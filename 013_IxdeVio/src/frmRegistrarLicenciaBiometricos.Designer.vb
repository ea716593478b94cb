<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistrarLicenciaBiometricos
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
        Me.components = New System.ComponentModel.Container
        Me.lblExtractor = New System.Windows.Forms.Label
        Me.txtExtractor = New IxdeVio.TextValidator(Me.components)
        Me.chkActivadoExtractor = New System.Windows.Forms.CheckBox
        Me.lblMatcher = New System.Windows.Forms.Label
        Me.txtMatcher = New IxdeVio.TextValidator(Me.components)
        Me.chkActivadoMatcher = New System.Windows.Forms.CheckBox
        Me.btnGuardar = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblExtractor
        '
        Me.lblExtractor.Location = New System.Drawing.Point(12, 15)
        Me.lblExtractor.Name = "lblExtractor"
        Me.lblExtractor.Size = New System.Drawing.Size(110, 20)
        Me.lblExtractor.Text = "Licencia Extractor :"
        '
        'txtExtractor
        '
        Me.txtExtractor.Location = New System.Drawing.Point(128, 12)
        Me.txtExtractor.Name = "txtExtractor"
        Me.txtExtractor.Size = New System.Drawing.Size(240, 20)
        Me.txtExtractor.TabIndex = 0
        '
        'chkActivadoExtractor
        '
        Me.chkActivadoExtractor.AutoCheck = False
        Me.chkActivadoExtractor.Location = New System.Drawing.Point(384, 12)
        Me.chkActivadoExtractor.Name = "chkActivadoExtractor"
        Me.chkActivadoExtractor.Size = New System.Drawing.Size(90, 20)
        Me.chkActivadoExtractor.TabStop = False
        Me.chkActivadoExtractor.Text = "Activada"
        '
        'lblMatcher
        '
        Me.lblMatcher.Location = New System.Drawing.Point(12, 45)
        Me.lblMatcher.Name = "lblMatcher"
        Me.lblMatcher.Size = New System.Drawing.Size(110, 20)
        Me.lblMatcher.Text = "Licencia Matcher :"
        '
        'txtMatcher
        '
        Me.txtMatcher.Location = New System.Drawing.Point(128, 42)
        Me.txtMatcher.Name = "txtMatcher"
        Me.txtMatcher.Size = New System.Drawing.Size(240, 20)
        Me.txtMatcher.TabIndex = 1
        '
        'chkActivadoMatcher
        '
        Me.chkActivadoMatcher.AutoCheck = False
        Me.chkActivadoMatcher.Location = New System.Drawing.Point(384, 42)
        Me.chkActivadoMatcher.Name = "chkActivadoMatcher"
        Me.chkActivadoMatcher.Size = New System.Drawing.Size(90, 20)
        Me.chkActivadoMatcher.TabStop = False
        Me.chkActivadoMatcher.Text = "Activada"
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(318, 80)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(399, 80)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        '
        'frmRegistrarLicenciaBiometricos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(488, 115)
        Me.Controls.Add(Me.lblExtractor)
        Me.Controls.Add(Me.txtExtractor)
        Me.Controls.Add(Me.chkActivadoExtractor)
        Me.Controls.Add(Me.lblMatcher)
        Me.Controls.Add(Me.txtMatcher)
        Me.Controls.Add(Me.chkActivadoMatcher)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRegistrarLicenciaBiometricos"
        Me.Text = "Activar Licencia Biométricos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExtractor As System.Windows.Forms.Label
    Friend WithEvents txtExtractor As IxdeVio.TextValidator
    Friend WithEvents chkActivadoExtractor As System.Windows.Forms.CheckBox
    Friend WithEvents lblMatcher As System.Windows.Forms.Label
    Friend WithEvents txtMatcher As IxdeVio.TextValidator
    Friend WithEvents chkActivadoMatcher As System.Windows.Forms.CheckBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
