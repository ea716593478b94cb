<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmError
    Inherits System.Windows.Forms.Form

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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmError))
        Me.ImagenError = New System.Windows.Forms.PictureBox()
        Me.lblTituloError = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtError = New System.Windows.Forms.TextBox()
        Me.ImagenInfo = New System.Windows.Forms.PictureBox()
        CType(Me.ImagenError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImagenInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImagenError
        '
        Me.ImagenError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ImagenError.ErrorImage = Nothing
        Me.ImagenError.Image = CType(resources.GetObject("ImagenError.Image"), System.Drawing.Image)
        Me.ImagenError.Location = New System.Drawing.Point(10, 11)
        Me.ImagenError.Name = "ImagenError"
        Me.ImagenError.Size = New System.Drawing.Size(32, 32)
        Me.ImagenError.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagenError.TabIndex = 0
        Me.ImagenError.TabStop = False
        Me.ImagenError.Visible = False
        '
        'lblTituloError
        '
        Me.lblTituloError.AutoSize = True
        Me.lblTituloError.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloError.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTituloError.Location = New System.Drawing.Point(69, 16)
        Me.lblTituloError.Name = "lblTituloError"
        Me.lblTituloError.Size = New System.Drawing.Size(95, 19)
        Me.lblTituloError.TabIndex = 1
        Me.lblTituloError.Text = "Titulo Error"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(165, 108)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(66, 25)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'txtError
        '
        Me.txtError.BackColor = System.Drawing.Color.White
        Me.txtError.Location = New System.Drawing.Point(5, 50)
        Me.txtError.Multiline = True
        Me.txtError.Name = "txtError"
        Me.txtError.ReadOnly = True
        Me.txtError.Size = New System.Drawing.Size(392, 54)
        Me.txtError.TabIndex = 3
        '
        'ImagenInfo
        '
        Me.ImagenInfo.Image = CType(resources.GetObject("ImagenInfo.Image"), System.Drawing.Image)
        Me.ImagenInfo.Location = New System.Drawing.Point(10, 11)
        Me.ImagenInfo.Name = "ImagenInfo"
        Me.ImagenInfo.Size = New System.Drawing.Size(32, 32)
        Me.ImagenInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagenInfo.TabIndex = 4
        Me.ImagenInfo.TabStop = False
        Me.ImagenInfo.Visible = False
        '
        'frmError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(404, 135)
        Me.Controls.Add(Me.txtError)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lblTituloError)
        Me.Controls.Add(Me.ImagenInfo)
        Me.Controls.Add(Me.ImagenError)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmError"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BELDETOR - Alerta"
        CType(Me.ImagenError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImagenInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
