<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscaMenor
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbNinos = New System.Windows.Forms.ComboBox
        Me.lblNombreMenor = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbResponsables = New System.Windows.Forms.ComboBox
        Me.lblResponsable = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbNinos)
        Me.GroupBox1.Controls.Add(Me.lblNombreMenor)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cbNinos
        '
        Me.cbNinos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cbNinos.FormattingEnabled = True
        Me.cbNinos.Location = New System.Drawing.Point(8, 32)
        Me.cbNinos.Name = "cbNinos"
        Me.cbNinos.Size = New System.Drawing.Size(352, 104)
        Me.cbNinos.TabIndex = 1

        '
        'lblNombreMenor
        '
        Me.lblNombreMenor.AutoSize = True
        Me.lblNombreMenor.BackColor = System.Drawing.Color.White
        Me.lblNombreMenor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreMenor.Location = New System.Drawing.Point(8, 16)
        Me.lblNombreMenor.Name = "lblNombreMenor"
        Me.lblNombreMenor.Size = New System.Drawing.Size(77, 13)
        Me.lblNombreMenor.TabIndex = 0
        Me.lblNombreMenor.Text = "Nombre Menor"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbResponsables)
        Me.GroupBox2.Controls.Add(Me.lblResponsable)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(376, 56)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'cbResponsables
        '
        Me.cbResponsables.FormattingEnabled = True
        Me.cbResponsables.Location = New System.Drawing.Point(8, 24)
        Me.cbResponsables.Name = "cbResponsables"
        Me.cbResponsables.Size = New System.Drawing.Size(352, 21)
        Me.cbResponsables.TabIndex = 1
        Me.cbResponsables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblResponsable
        '
        Me.lblResponsable.AutoSize = True
        Me.lblResponsable.BackColor = System.Drawing.Color.White
        Me.lblResponsable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResponsable.Location = New System.Drawing.Point(8, 8)
        Me.lblResponsable.Name = "lblResponsable"
        Me.lblResponsable.Size = New System.Drawing.Size(68, 13)
        Me.lblResponsable.TabIndex = 0
        Me.lblResponsable.Text = "Responsable"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(224, 224)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(72, 24)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(304, 224)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(72, 24)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmBuscaMenor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(410, 255)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscaMenor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Búsqueda de Menor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombreMenor As System.Windows.Forms.Label
    Friend WithEvents cbNinos As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblResponsable As System.Windows.Forms.Label
    Friend WithEvents cbResponsables As System.Windows.Forms.ComboBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
