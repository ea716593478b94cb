<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgConfirmaAsistencia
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
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.txtFoco = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblMensaje
        '
        Me.lblMensaje.AutoSize = True
        Me.lblMensaje.Location = New System.Drawing.Point(72, 14)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(151, 13)
        Me.lblMensaje.TabIndex = 0
        Me.lblMensaje.Text = "Desea registrar el movimiento?"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(65, 48)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "Si"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(149, 48)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "No"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'txtFoco
        '
        Me.txtFoco.BackColor = System.Drawing.Color.White
        Me.txtFoco.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFoco.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtFoco.Location = New System.Drawing.Point(223, 16)
        Me.txtFoco.MaxLength = 1
        Me.txtFoco.Name = "txtFoco"
        Me.txtFoco.Size = New System.Drawing.Size(32, 13)
        Me.txtFoco.TabIndex = 1
        '
        'frmMsgConfirmaAsistencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(292, 78)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtFoco)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lblMensaje)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(300, 112)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 112)
        Me.Name = "frmMsgConfirmaAsistencia"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BELDETOR"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtFoco As System.Windows.Forms.TextBox
End Class
