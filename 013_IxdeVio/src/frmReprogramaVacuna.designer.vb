<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReprogramaVacuna
    Inherits IxdeVio.AbstractForm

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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDescDosis = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDescVacuna = New System.Windows.Forms.Label()
        Me.lblNombreMenor = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtObservaciones = New IxdeVio.TextValidator(Me.components)
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.dtFechaAplicacion = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaProg = New System.Windows.Forms.Label()
        Me.btnReprogramar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDescDosis)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblDescVacuna)
        Me.GroupBox1.Controls.Add(Me.lblNombreMenor)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 78)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblDescDosis
        '
        Me.lblDescDosis.AutoSize = True
        Me.lblDescDosis.Location = New System.Drawing.Point(280, 51)
        Me.lblDescDosis.Name = "lblDescDosis"
        Me.lblDescDosis.Size = New System.Drawing.Size(39, 13)
        Me.lblDescDosis.TabIndex = 5
        Me.lblDescDosis.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(245, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Dosis: "
        '
        'lblDescVacuna
        '
        Me.lblDescVacuna.AutoSize = True
        Me.lblDescVacuna.Location = New System.Drawing.Point(51, 51)
        Me.lblDescVacuna.Name = "lblDescVacuna"
        Me.lblDescVacuna.Size = New System.Drawing.Size(39, 13)
        Me.lblDescVacuna.TabIndex = 3
        Me.lblDescVacuna.Text = "Label4"
        '
        'lblNombreMenor
        '
        Me.lblNombreMenor.AutoSize = True
        Me.lblNombreMenor.Location = New System.Drawing.Point(111, 16)
        Me.lblNombreMenor.Name = "lblNombreMenor"
        Me.lblNombreMenor.Size = New System.Drawing.Size(39, 13)
        Me.lblNombreMenor.TabIndex = 2
        Me.lblNombreMenor.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Vacuna: "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nombre del menor: "
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtObservaciones)
        Me.GroupBox2.Controls.Add(Me.lblObservaciones)
        Me.GroupBox2.Controls.Add(Me.dtFechaAplicacion)
        Me.GroupBox2.Controls.Add(Me.lblFechaProg)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 89)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(456, 132)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservaciones.Location = New System.Drawing.Point(140, 52)
        Me.txtObservaciones.MaskSize = 100
        Me.txtObservaciones.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtObservaciones.MaxLength = 100
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Pattern = Nothing
        Me.txtObservaciones.Requerido = True
        Me.txtObservaciones.Size = New System.Drawing.Size(251, 64)
        Me.txtObservaciones.TabIndex = 9
        Me.txtObservaciones.UpperCase = "True"
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(6, 52)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(84, 13)
        Me.lblObservaciones.TabIndex = 8
        Me.lblObservaciones.Text = "Observaciones :"
        '
        'dtFechaAplicacion
        '
        Me.dtFechaAplicacion.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtFechaAplicacion.CustomFormat = "dd/MM/yyyy"
        Me.dtFechaAplicacion.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFechaAplicacion.Location = New System.Drawing.Point(140, 23)
        Me.dtFechaAplicacion.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtFechaAplicacion.Name = "dtFechaAplicacion"
        Me.dtFechaAplicacion.Size = New System.Drawing.Size(127, 20)
        Me.dtFechaAplicacion.TabIndex = 7
        '
        'lblFechaProg
        '
        Me.lblFechaProg.AutoSize = True
        Me.lblFechaProg.Location = New System.Drawing.Point(6, 26)
        Me.lblFechaProg.Name = "lblFechaProg"
        Me.lblFechaProg.Size = New System.Drawing.Size(126, 13)
        Me.lblFechaProg.TabIndex = 6
        Me.lblFechaProg.Text = "Fecha de Programación :"
        '
        'btnReprogramar
        '
        Me.btnReprogramar.Location = New System.Drawing.Point(292, 227)
        Me.btnReprogramar.Name = "btnReprogramar"
        Me.btnReprogramar.Size = New System.Drawing.Size(77, 23)
        Me.btnReprogramar.TabIndex = 2
        Me.btnReprogramar.Text = "&Reprogramar"
        Me.btnReprogramar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(384, 227)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmReprogramaVacuna
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(462, 258)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnReprogramar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReprogramaVacuna"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reprograma Vacuna"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDescVacuna As System.Windows.Forms.Label
    Friend WithEvents lblNombreMenor As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dtFechaAplicacion As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFechaProg As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As IxdeVio.TextValidator
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents btnReprogramar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents lblDescDosis As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
