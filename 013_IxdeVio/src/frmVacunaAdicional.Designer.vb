<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVacunaAdicional
    Inherits IxdeVio.AbstractForm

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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.gbNombreNino = New System.Windows.Forms.GroupBox
        Me.lblNombreNino = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.gbNuevaDosis = New System.Windows.Forms.GroupBox
        Me.txtObservaciones = New IxdeVio.TextValidator(Me.components)
        Me.dtFechaAplicacion = New System.Windows.Forms.DateTimePicker
        Me.lblDosis = New System.Windows.Forms.Label
        Me.cbVacuna = New System.Windows.Forms.ComboBox
        Me.lblObservaciones = New System.Windows.Forms.Label
        Me.lblFechaAplicacion = New System.Windows.Forms.Label
        Me.lblNumDosis = New System.Windows.Forms.Label
        Me.lblVacuna = New System.Windows.Forms.Label
        Me.btnGenerarDosis = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.gbNombreNino.SuspendLayout()
        Me.gbNuevaDosis.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbNombreNino
        '
        Me.gbNombreNino.Controls.Add(Me.lblNombreNino)
        Me.gbNombreNino.Controls.Add(Me.lblNombre)
        Me.gbNombreNino.Location = New System.Drawing.Point(8, 8)
        Me.gbNombreNino.Name = "gbNombreNino"
        Me.gbNombreNino.Size = New System.Drawing.Size(448, 40)
        Me.gbNombreNino.TabIndex = 0
        Me.gbNombreNino.TabStop = False
        '
        'lblNombreNino
        '
        Me.lblNombreNino.AutoSize = True
        Me.lblNombreNino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreNino.Location = New System.Drawing.Point(112, 16)
        Me.lblNombreNino.Name = "lblNombreNino"
        Me.lblNombreNino.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreNino.TabIndex = 1
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(8, 16)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(90, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre del niño :"
        '
        'gbNuevaDosis
        '
        Me.gbNuevaDosis.Controls.Add(Me.txtObservaciones)
        Me.gbNuevaDosis.Controls.Add(Me.dtFechaAplicacion)
        Me.gbNuevaDosis.Controls.Add(Me.lblDosis)
        Me.gbNuevaDosis.Controls.Add(Me.cbVacuna)
        Me.gbNuevaDosis.Controls.Add(Me.lblObservaciones)
        Me.gbNuevaDosis.Controls.Add(Me.lblFechaAplicacion)
        Me.gbNuevaDosis.Controls.Add(Me.lblNumDosis)
        Me.gbNuevaDosis.Controls.Add(Me.lblVacuna)
        Me.gbNuevaDosis.Location = New System.Drawing.Point(8, 56)
        Me.gbNuevaDosis.Name = "gbNuevaDosis"
        Me.gbNuevaDosis.Size = New System.Drawing.Size(448, 192)
        Me.gbNuevaDosis.TabIndex = 1
        Me.gbNuevaDosis.TabStop = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservaciones.Location = New System.Drawing.Point(168, 112)
        Me.txtObservaciones.MaskSize = 100
        Me.txtObservaciones.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtObservaciones.MaxLength = 100
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Pattern = Nothing
        Me.txtObservaciones.Requerido = True
        Me.txtObservaciones.Size = New System.Drawing.Size(264, 64)
        Me.txtObservaciones.TabIndex = 7
        Me.txtObservaciones.UpperCase = "True"
        '
        'dtFechaAplicacion
        '
        Me.dtFechaAplicacion.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtFechaAplicacion.CustomFormat = "dd/MM/yyyy"
        Me.dtFechaAplicacion.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFechaAplicacion.Location = New System.Drawing.Point(168, 80)
        Me.dtFechaAplicacion.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtFechaAplicacion.Name = "dtFechaAplicacion"
        Me.dtFechaAplicacion.Size = New System.Drawing.Size(136, 20)
        Me.dtFechaAplicacion.TabIndex = 5
        '
        'lblDosis
        '
        Me.lblDosis.AutoSize = True
        Me.lblDosis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDosis.Location = New System.Drawing.Point(176, 56)
        Me.lblDosis.Name = "lblDosis"
        Me.lblDosis.Size = New System.Drawing.Size(0, 13)
        Me.lblDosis.TabIndex = 3
        Me.lblDosis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbVacuna
        '
        Me.cbVacuna.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVacuna.FormattingEnabled = True
        Me.cbVacuna.Location = New System.Drawing.Point(168, 16)
        Me.cbVacuna.Name = "cbVacuna"
        Me.cbVacuna.Size = New System.Drawing.Size(136, 21)
        Me.cbVacuna.TabIndex = 1
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(56, 112)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(84, 13)
        Me.lblObservaciones.TabIndex = 6
        Me.lblObservaciones.Text = "Observaciones :"
        '
        'lblFechaAplicacion
        '
        Me.lblFechaAplicacion.AutoSize = True
        Me.lblFechaAplicacion.Location = New System.Drawing.Point(56, 88)
        Me.lblFechaAplicacion.Name = "lblFechaAplicacion"
        Me.lblFechaAplicacion.Size = New System.Drawing.Size(110, 13)
        Me.lblFechaAplicacion.TabIndex = 4
        Me.lblFechaAplicacion.Text = "Fecha de Aplicación :"
        '
        'lblNumDosis
        '
        Me.lblNumDosis.AutoSize = True
        Me.lblNumDosis.Location = New System.Drawing.Point(56, 56)
        Me.lblNumDosis.Name = "lblNumDosis"
        Me.lblNumDosis.Size = New System.Drawing.Size(57, 13)
        Me.lblNumDosis.TabIndex = 2
        Me.lblNumDosis.Text = "No. dosis :"
        '
        'lblVacuna
        '
        Me.lblVacuna.AutoSize = True
        Me.lblVacuna.Location = New System.Drawing.Point(56, 24)
        Me.lblVacuna.Name = "lblVacuna"
        Me.lblVacuna.Size = New System.Drawing.Size(50, 13)
        Me.lblVacuna.TabIndex = 0
        Me.lblVacuna.Text = "Vacuna :"
        '
        'btnGenerarDosis
        '
        Me.btnGenerarDosis.Location = New System.Drawing.Point(304, 256)
        Me.btnGenerarDosis.Name = "btnGenerarDosis"
        Me.btnGenerarDosis.Size = New System.Drawing.Size(72, 23)
        Me.btnGenerarDosis.TabIndex = 2
        Me.btnGenerarDosis.Text = "&Generar"
        Me.btnGenerarDosis.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(384, 256)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(72, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmVacunaAdicional
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(466, 287)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnGenerarDosis)
        Me.Controls.Add(Me.gbNuevaDosis)
        Me.Controls.Add(Me.gbNombreNino)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVacunaAdicional"
        Me.Text = "Registro de dosis de vacuna adicional"
        Me.gbNombreNino.ResumeLayout(False)
        Me.gbNombreNino.PerformLayout()
        Me.gbNuevaDosis.ResumeLayout(False)
        Me.gbNuevaDosis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbNombreNino As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents gbNuevaDosis As System.Windows.Forms.GroupBox
    Friend WithEvents lblVacuna As System.Windows.Forms.Label
    Friend WithEvents lblNumDosis As System.Windows.Forms.Label
    Friend WithEvents lblFechaAplicacion As System.Windows.Forms.Label
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents cbVacuna As System.Windows.Forms.ComboBox
    Friend WithEvents lblDosis As System.Windows.Forms.Label
    Friend WithEvents dtFechaAplicacion As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtObservaciones As IxdeVio.TextValidator
    Friend WithEvents btnGenerarDosis As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
