<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportesPersonal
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
        Me.gbOpciones = New System.Windows.Forms.GroupBox()
        Me.rbReporteIndAsistencia = New System.Windows.Forms.RadioButton()
        Me.rbIndicadoresPC = New System.Windows.Forms.RadioButton()
        Me.rbReporteBajas = New System.Windows.Forms.RadioButton()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbPeriodo = New System.Windows.Forms.GroupBox()
        Me.dtPeriodo = New System.Windows.Forms.DateTimePicker()
        Me.gbSala = New System.Windows.Forms.GroupBox()
        Me.cbSala = New System.Windows.Forms.ComboBox()
        Me.gbTurno = New System.Windows.Forms.GroupBox()
        Me.cbTurno = New System.Windows.Forms.ComboBox()
        Me.gbOpciones.SuspendLayout()
        Me.gbPeriodo.SuspendLayout()
        Me.gbSala.SuspendLayout()
        Me.gbTurno.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbOpciones
        '
        Me.gbOpciones.Controls.Add(Me.rbReporteIndAsistencia)
        Me.gbOpciones.Controls.Add(Me.rbIndicadoresPC)
        Me.gbOpciones.Controls.Add(Me.rbReporteBajas)
        Me.gbOpciones.Location = New System.Drawing.Point(8, 5)
        Me.gbOpciones.Name = "gbOpciones"
        Me.gbOpciones.Size = New System.Drawing.Size(340, 86)
        Me.gbOpciones.TabIndex = 0
        Me.gbOpciones.TabStop = False
        Me.gbOpciones.Text = "Reportes"
        '
        'rbReporteIndAsistencia
        '
        Me.rbReporteIndAsistencia.Location = New System.Drawing.Point(9, 19)
        Me.rbReporteIndAsistencia.Name = "rbReporteIndAsistencia"
        Me.rbReporteIndAsistencia.Size = New System.Drawing.Size(141, 16)
        Me.rbReporteIndAsistencia.TabIndex = 0
        Me.rbReporteIndAsistencia.Text = "Indicador de Asistencia"
        Me.rbReporteIndAsistencia.UseVisualStyleBackColor = True
        '
        'rbIndicadoresPC
        '
        Me.rbIndicadoresPC.Location = New System.Drawing.Point(9, 63)
        Me.rbIndicadoresPC.Name = "rbIndicadoresPC"
        Me.rbIndicadoresPC.Size = New System.Drawing.Size(181, 17)
        Me.rbIndicadoresPC.TabIndex = 2
        Me.rbIndicadoresPC.Text = "Indicador de Plantilla Contratada"
        Me.rbIndicadoresPC.UseVisualStyleBackColor = True
        '
        'rbReporteBajas
        '
        Me.rbReporteBajas.Location = New System.Drawing.Point(9, 41)
        Me.rbReporteBajas.Name = "rbReporteBajas"
        Me.rbReporteBajas.Size = New System.Drawing.Size(119, 16)
        Me.rbReporteBajas.TabIndex = 1
        Me.rbReporteBajas.Text = "Indicador de Bajas"
        Me.rbReporteBajas.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(182, 171)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(273, 171)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'gbPeriodo
        '
        Me.gbPeriodo.Controls.Add(Me.dtPeriodo)
        Me.gbPeriodo.Enabled = False
        Me.gbPeriodo.Location = New System.Drawing.Point(8, 97)
        Me.gbPeriodo.Name = "gbPeriodo"
        Me.gbPeriodo.Size = New System.Drawing.Size(137, 52)
        Me.gbPeriodo.TabIndex = 1
        Me.gbPeriodo.TabStop = False
        Me.gbPeriodo.Text = "Período"
        '
        'dtPeriodo
        '
        Me.dtPeriodo.CustomFormat = "MMMM/ yyyy"
        Me.dtPeriodo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtPeriodo.Location = New System.Drawing.Point(9, 19)
        Me.dtPeriodo.MinDate = New Date(2004, 1, 1, 0, 0, 0, 0)
        Me.dtPeriodo.Name = "dtPeriodo"
        Me.dtPeriodo.ShowUpDown = True
        Me.dtPeriodo.Size = New System.Drawing.Size(120, 20)
        Me.dtPeriodo.TabIndex = 0
        Me.dtPeriodo.Value = New Date(Date.Now.Year, Date.Now.Month, 1, 0, 0, 0, 0)
        '
        'gbSala
        '
        Me.gbSala.Controls.Add(Me.cbSala)
        Me.gbSala.Enabled = False
        Me.gbSala.Location = New System.Drawing.Point(151, 97)
        Me.gbSala.Name = "gbSala"
        Me.gbSala.Size = New System.Drawing.Size(197, 52)
        Me.gbSala.TabIndex = 2
        Me.gbSala.TabStop = False
        Me.gbSala.Text = "Sala"
        '
        'cbSala
        '
        Me.cbSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSala.FormattingEnabled = True
        Me.cbSala.Location = New System.Drawing.Point(6, 18)
        Me.cbSala.Name = "cbSala"
        Me.cbSala.Size = New System.Drawing.Size(183, 21)
        Me.cbSala.TabIndex = 0
        '
        'gbTurno
        '
        Me.gbTurno.Controls.Add(Me.cbTurno)
        Me.gbTurno.Enabled = False
        Me.gbTurno.Location = New System.Drawing.Point(8, 153)
        Me.gbTurno.Name = "gbTurno"
        Me.gbTurno.Size = New System.Drawing.Size(150, 52)
        Me.gbTurno.TabIndex = 7
        Me.gbTurno.TabStop = False
        Me.gbTurno.Text = "Turno"
        '
        'cbTurno
        '
        Me.cbTurno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTurno.FormattingEnabled = True
        Me.cbTurno.Location = New System.Drawing.Point(6, 18)
        Me.cbTurno.Name = "cbTurno"
        Me.cbTurno.Size = New System.Drawing.Size(137, 21)
        Me.cbTurno.TabIndex = 2
        '
        'frmReportesPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(353, 216)
        Me.Controls.Add(Me.gbTurno)
        Me.Controls.Add(Me.gbSala)
        Me.Controls.Add(Me.gbPeriodo)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbOpciones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportesPersonal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indicadores de Personal"
        Me.TransparencyKey = System.Drawing.Color.Empty
        Me.gbOpciones.ResumeLayout(False)
        Me.gbPeriodo.ResumeLayout(False)
        Me.gbSala.ResumeLayout(False)
        Me.gbTurno.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbOpciones As System.Windows.Forms.GroupBox
    Friend WithEvents rbReporteBajas As System.Windows.Forms.RadioButton
    Friend WithEvents rbIndicadoresPC As System.Windows.Forms.RadioButton
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents rbReporteIndAsistencia As System.Windows.Forms.RadioButton
    Friend WithEvents gbPeriodo As System.Windows.Forms.GroupBox
    Friend WithEvents dtPeriodo As System.Windows.Forms.DateTimePicker
    Friend WithEvents gbSala As System.Windows.Forms.GroupBox
    Friend WithEvents cbSala As System.Windows.Forms.ComboBox
    Friend WithEvents gbTurno As System.Windows.Forms.GroupBox
    Friend WithEvents cbTurno As System.Windows.Forms.ComboBox
End Class
