<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigCamara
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
        Me.gpbCamaras = New System.Windows.Forms.GroupBox()
        Me.lblCamara = New System.Windows.Forms.Label()
        Me.cbxCamaras = New System.Windows.Forms.ComboBox()
        Me.btnSeleccionarCamara = New System.Windows.Forms.Button()
        Me.picFoto = New System.Windows.Forms.PictureBox()
        Me.gpbCamaras.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbCamaras
        '
        Me.gpbCamaras.Controls.Add(Me.lblCamara)
        Me.gpbCamaras.Controls.Add(Me.cbxCamaras)
        Me.gpbCamaras.Location = New System.Drawing.Point(35, 12)
        Me.gpbCamaras.Name = "gpbCamaras"
        Me.gpbCamaras.Size = New System.Drawing.Size(257, 58)
        Me.gpbCamaras.TabIndex = 0
        Me.gpbCamaras.TabStop = False
        Me.gpbCamaras.Text = "Dispositivos de Cámara"
        '
        'lblCamara
        '
        Me.lblCamara.AutoSize = True
        Me.lblCamara.Location = New System.Drawing.Point(6, 22)
        Me.lblCamara.Name = "lblCamara"
        Me.lblCamara.Size = New System.Drawing.Size(43, 13)
        Me.lblCamara.TabIndex = 1
        Me.lblCamara.Text = "Cámara"
        '
        'cbxCamaras
        '
        Me.cbxCamaras.FormattingEnabled = True
        Me.cbxCamaras.Location = New System.Drawing.Point(77, 19)
        Me.cbxCamaras.Name = "cbxCamaras"
        Me.cbxCamaras.Size = New System.Drawing.Size(161, 21)
        Me.cbxCamaras.TabIndex = 0
        '
        'btnSeleccionarCamara
        '
        Me.btnSeleccionarCamara.Location = New System.Drawing.Point(158, 85)
        Me.btnSeleccionarCamara.Name = "btnSeleccionarCamara"
        Me.btnSeleccionarCamara.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnSeleccionarCamara.Size = New System.Drawing.Size(134, 23)
        Me.btnSeleccionarCamara.TabIndex = 1
        Me.btnSeleccionarCamara.Text = "Guardar Valores"
        Me.btnSeleccionarCamara.UseVisualStyleBackColor = True
        '
        'picFoto
        '
        Me.picFoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFoto.Location = New System.Drawing.Point(310, 12)
        Me.picFoto.Name = "picFoto"
        Me.picFoto.Size = New System.Drawing.Size(100, 110)
        '
        'frmConfigCamara
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(422, 134)
        Me.Controls.Add(Me.gpbCamaras)
        Me.Controls.Add(Me.btnSeleccionarCamara)
        Me.Controls.Add(Me.picFoto)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigCamara"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seleccionar Cámara de Video para BELDETOR SmartClient"
        Me.gpbCamaras.ResumeLayout(False)
        Me.gpbCamaras.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gpbCamaras As System.Windows.Forms.GroupBox
    Friend WithEvents cbxCamaras As System.Windows.Forms.ComboBox
    Friend WithEvents btnSeleccionarCamara As System.Windows.Forms.Button
    Friend WithEvents lblCamara As System.Windows.Forms.Label
    Public WithEvents picFoto As System.Windows.Forms.PictureBox
End Class
