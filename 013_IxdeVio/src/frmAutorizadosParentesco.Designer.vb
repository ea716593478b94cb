<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutorizadosParentesco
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
        Me.lblAutorizado = New System.Windows.Forms.Label()
        Me.cbAutorizados = New System.Windows.Forms.ComboBox()
        Me.btnBuscaFolio = New System.Windows.Forms.Button()
        Me.lblParentesco = New System.Windows.Forms.Label()
        Me.cbParentesco = New System.Windows.Forms.ComboBox()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAutorizado
        '
        Me.lblAutorizado.AutoSize = True
        Me.lblAutorizado.Location = New System.Drawing.Point(12, 18)
        Me.lblAutorizado.Name = "lblAutorizado"
        Me.lblAutorizado.Size = New System.Drawing.Size(105, 13)
        Me.lblAutorizado.TabIndex = 0
        Me.lblAutorizado.Text = "Persona Autorizada:"
        '
        'cbAutorizados
        '
        Me.cbAutorizados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAutorizados.FormattingEnabled = True
        Me.cbAutorizados.Location = New System.Drawing.Point(123, 14)
        Me.cbAutorizados.Name = "cbAutorizados"
        Me.cbAutorizados.Size = New System.Drawing.Size(280, 21)
        Me.cbAutorizados.TabIndex = 1
        '
        'btnBuscaFolio
        '
        Me.btnBuscaFolio.Location = New System.Drawing.Point(409, 13)
        Me.btnBuscaFolio.Name = "btnBuscaFolio"
        Me.btnBuscaFolio.Size = New System.Drawing.Size(60, 23)
        Me.btnBuscaFolio.TabIndex = 2
        Me.btnBuscaFolio.Text = "Nueva"
        Me.btnBuscaFolio.UseVisualStyleBackColor = True
        '
        'lblParentesco
        '
        Me.lblParentesco.AutoSize = True
        Me.lblParentesco.Location = New System.Drawing.Point(12, 49)
        Me.lblParentesco.Name = "lblParentesco"
        Me.lblParentesco.Size = New System.Drawing.Size(64, 13)
        Me.lblParentesco.TabIndex = 3
        Me.lblParentesco.Text = "Parentesco:"
        '
        'cbParentesco
        '
        Me.cbParentesco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParentesco.FormattingEnabled = True
        Me.cbParentesco.Location = New System.Drawing.Point(123, 45)
        Me.cbParentesco.Name = "cbParentesco"
        Me.cbParentesco.Size = New System.Drawing.Size(200, 21)
        Me.cbParentesco.TabIndex = 4
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(313, 82)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregar.TabIndex = 5
        Me.btnAgregar.Text = "Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(394, 82)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 6
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmAutorizadosParentesco
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 117)
        Me.Controls.Add(Me.lblAutorizado)
        Me.Controls.Add(Me.cbAutorizados)
        Me.Controls.Add(Me.btnBuscaFolio)
        Me.Controls.Add(Me.lblParentesco)
        Me.Controls.Add(Me.cbParentesco)
        Me.Controls.Add(Me.btnAgregar)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutorizadosParentesco"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Persona Autorizada y Parentesco"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAutorizado As System.Windows.Forms.Label
    Friend WithEvents cbAutorizados As System.Windows.Forms.ComboBox
    Friend WithEvents btnBuscaFolio As System.Windows.Forms.Button
    Friend WithEvents lblParentesco As System.Windows.Forms.Label
    Friend WithEvents cbParentesco As System.Windows.Forms.ComboBox
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
