<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMesCierre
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
        Me.lblConsideraciones = New System.Windows.Forms.Label()
        Me.rtbConsideraciones = New System.Windows.Forms.RichTextBox()
        Me.lblError = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblConsideraciones
        '
        Me.lblConsideraciones.AutoSize = True
        Me.lblConsideraciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConsideraciones.Location = New System.Drawing.Point(8, 8)
        Me.lblConsideraciones.Name = "lblConsideraciones"
        Me.lblConsideraciones.Size = New System.Drawing.Size(169, 13)
        Me.lblConsideraciones.TabIndex = 0
        Me.lblConsideraciones.Text = "Consideraciones importantes"
        '
        'rtbConsideraciones
        '
        Me.rtbConsideraciones.Location = New System.Drawing.Point(8, 24)
        Me.rtbConsideraciones.Name = "rtbConsideraciones"
        Me.rtbConsideraciones.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtbConsideraciones.Size = New System.Drawing.Size(656, 320)
        Me.rtbConsideraciones.TabIndex = 1
        Me.rtbConsideraciones.Text = ""
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(8, 344)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(365, 13)
        Me.lblError.TabIndex = 2
        Me.lblError.Text = "No se encontró el archivo, verifique que exista en su carpeta de instalación."
        Me.lblError.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtMes)
        Me.GroupBox1.Location = New System.Drawing.Point(200, 368)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 64)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Seleccione el mes que desea cerrar"
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMM/ yyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(64, 24)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(144, 20)
        Me.dtMes.TabIndex = 0
        Me.dtMes.Value = New Date(2020, 2, 1, 0, 0, 0, 0)
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(492, 439)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(584, 440)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 5
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmMesCierre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(672, 474)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.rtbConsideraciones)
        Me.Controls.Add(Me.lblConsideraciones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMesCierre"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cierre de Mes"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblConsideraciones As System.Windows.Forms.Label
    Friend WithEvents rtbConsideraciones As System.Windows.Forms.RichTextBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
