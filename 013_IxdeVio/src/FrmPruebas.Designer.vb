<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPruebas
    Inherits IxdeVio.AbstractForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextValidator1 = New IxdeVio.TextValidator(Me.components)
        Me.TextValidator2 = New IxdeVio.TextValidator(Me.components)
        Me.TextValidator3 = New IxdeVio.TextValidator(Me.components)
        Me.TextValidator4 = New IxdeVio.TextValidator(Me.components)
        Me.TextValidator5 = New IxdeVio.TextValidator(Me.components)
        Me.TextValidator6 = New IxdeVio.TextValidator(Me.components)
        Me.TextValidator7 = New IxdeVio.TextValidator(Me.components)
        Me.TextValidator8 = New IxdeVio.TextValidator(Me.components)
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(22, 29)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextValidator1
        '
        Me.TextValidator1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator1.Location = New System.Drawing.Point(103, 32)
        Me.TextValidator1.MaskSize = 100
        Me.TextValidator1.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.TextValidator1.MaxLength = 18
        Me.TextValidator1.Name = "TextValidator1"
        Me.TextValidator1.Pattern = Nothing
        Me.TextValidator1.Requerido = True
        Me.TextValidator1.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator1.TabIndex = 3
        Me.TextValidator1.UpperCase = "True"
        '
        'TextValidator2
        '
        Me.TextValidator2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator2.Location = New System.Drawing.Point(103, 58)
        Me.TextValidator2.MaskSize = 11
        Me.TextValidator2.MaskType = IxdeVio.TextValidator.Types.SSN
        Me.TextValidator2.MaxLength = 11
        Me.TextValidator2.Name = "TextValidator2"
        Me.TextValidator2.Pattern = Nothing
        Me.TextValidator2.Requerido = True
        Me.TextValidator2.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator2.TabIndex = 4
        Me.TextValidator2.UpperCase = "True"
        '
        'TextValidator3
        '
        Me.TextValidator3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator3.Location = New System.Drawing.Point(103, 85)
        Me.TextValidator3.MaskSize = 11
        Me.TextValidator3.MaskType = IxdeVio.TextValidator.Types.NRP
        Me.TextValidator3.MaxLength = 11
        Me.TextValidator3.Name = "TextValidator3"
        Me.TextValidator3.Pattern = Nothing
        Me.TextValidator3.Requerido = False
        Me.TextValidator3.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator3.TabIndex = 5
        Me.TextValidator3.UpperCase = "True"
        '
        'TextValidator4
        '
        Me.TextValidator4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator4.Location = New System.Drawing.Point(103, 111)
        Me.TextValidator4.MaskSize = 30
        Me.TextValidator4.MaskType = IxdeVio.TextValidator.Types.Telefono
        Me.TextValidator4.MaxLength = 30
        Me.TextValidator4.Name = "TextValidator4"
        Me.TextValidator4.Pattern = Nothing
        Me.TextValidator4.Requerido = False
        Me.TextValidator4.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator4.TabIndex = 6
        Me.TextValidator4.UpperCase = "True"
        '
        'TextValidator5
        '
        Me.TextValidator5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator5.Location = New System.Drawing.Point(103, 138)
        Me.TextValidator5.MaskSize = 5
        Me.TextValidator5.MaskType = IxdeVio.TextValidator.Types.CP
        Me.TextValidator5.MaxLength = 5
        Me.TextValidator5.Name = "TextValidator5"
        Me.TextValidator5.Pattern = Nothing
        Me.TextValidator5.Requerido = False
        Me.TextValidator5.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator5.TabIndex = 7
        Me.TextValidator5.UpperCase = "True"
        '
        'TextValidator6
        '
        Me.TextValidator6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator6.Location = New System.Drawing.Point(103, 165)
        Me.TextValidator6.MaskSize = 60
        Me.TextValidator6.MaskType = IxdeVio.TextValidator.Types.Email
        Me.TextValidator6.MaxLength = 60
        Me.TextValidator6.Name = "TextValidator6"
        Me.TextValidator6.Pattern = Nothing
        Me.TextValidator6.Requerido = False
        Me.TextValidator6.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator6.TabIndex = 8
        Me.TextValidator6.UpperCase = "True"
        '
        'TextValidator7
        '
        Me.TextValidator7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator7.Location = New System.Drawing.Point(103, 192)
        Me.TextValidator7.MaskSize = 5
        Me.TextValidator7.MaskType = IxdeVio.TextValidator.Types.Hora24
        Me.TextValidator7.MaxLength = 5
        Me.TextValidator7.Name = "TextValidator7"
        Me.TextValidator7.Pattern = Nothing
        Me.TextValidator7.Requerido = False
        Me.TextValidator7.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator7.TabIndex = 9
        Me.TextValidator7.UpperCase = "True"
        '
        'TextValidator8
        '
        Me.TextValidator8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator8.Location = New System.Drawing.Point(103, 219)
        Me.TextValidator8.MaskSize = 10
        Me.TextValidator8.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.TextValidator8.MaxLength = 10
        Me.TextValidator8.Name = "TextValidator8"
        Me.TextValidator8.Pattern = Nothing
        Me.TextValidator8.Requerido = False
        Me.TextValidator8.Size = New System.Drawing.Size(140, 20)
        Me.TextValidator8.TabIndex = 10
        Me.TextValidator8.UpperCase = "True"
        '
        'FrmPruebas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.TextValidator8)
        Me.Controls.Add(Me.TextValidator7)
        Me.Controls.Add(Me.TextValidator6)
        Me.Controls.Add(Me.TextValidator5)
        Me.Controls.Add(Me.TextValidator4)
        Me.Controls.Add(Me.TextValidator3)
        Me.Controls.Add(Me.TextValidator2)
        Me.Controls.Add(Me.TextValidator1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmPruebas"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents TextValidator1 As TextValidator
    Friend WithEvents TextValidator2 As TextValidator
    Friend WithEvents TextValidator3 As TextValidator
    Friend WithEvents TextValidator4 As TextValidator
    Friend WithEvents TextValidator5 As TextValidator
    Friend WithEvents TextValidator6 As TextValidator
    Friend WithEvents TextValidator7 As TextValidator
    Friend WithEvents TextValidator8 As TextValidator
End Class
