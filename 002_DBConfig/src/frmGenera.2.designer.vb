<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenera
    Inherits BELDETOR.Framework.AbstractForm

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDirectorioSql = New System.Windows.Forms.Label()
        Me.txtBackUp = New System.Windows.Forms.TextBox()
        Me.btnExaminarBackUp = New System.Windows.Forms.Button()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.fdbBackUp = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'lblDirectorioSql
        '
        Me.lblDirectorioSql.AutoSize = True
        Me.lblDirectorioSql.Location = New System.Drawing.Point(16, 16)
        Me.lblDirectorioSql.Name = "lblDirectorioSql"
        Me.lblDirectorioSql.Size = New System.Drawing.Size(107, 13)
        Me.lblDirectorioSql.TabIndex = 0
        Me.lblDirectorioSql.Text = "Directorio de MSSQL"
        '
        'txtBackUp
        '
        Me.txtBackUp.Location = New System.Drawing.Point(16, 32)
        Me.txtBackUp.Name = "txtBackUp"
        Me.txtBackUp.Size = New System.Drawing.Size(384, 20)
        Me.txtBackUp.TabIndex = 1
        Me.txtBackUp.Text = "C:\Program Files\Microsoft SQL Server\MSSQL"
        '
        'btnExaminarBackUp
        '
        Me.btnExaminarBackUp.Location = New System.Drawing.Point(408, 32)
        Me.btnExaminarBackUp.Name = "btnExaminarBackUp"
        Me.btnExaminarBackUp.Size = New System.Drawing.Size(72, 24)
        Me.btnExaminarBackUp.TabIndex = 2
        Me.btnExaminarBackUp.Text = "&Examinar"
        Me.btnExaminarBackUp.UseVisualStyleBackColor = True
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(296, 72)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(80, 24)
        Me.btnGenerar.TabIndex = 3
        Me.btnGenerar.Text = "&Generar"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(384, 72)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(80, 24)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmGenera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(490, 103)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.btnExaminarBackUp)
        Me.Controls.Add(Me.txtBackUp)
        Me.Controls.Add(Me.lblDirectorioSql)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGenera"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Genera"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
