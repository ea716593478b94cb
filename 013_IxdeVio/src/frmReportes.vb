<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReportes
    Inherits AbstractForm

    ''' <summary>
    ''' The six public String fields start as Nothing. No code in this class assigns them, so they
    ''' hold only what outside code sets before they are read.
    ''' </summary>
    Public uni As String
    Public deleg As String
    Public CveTipoDocumento As String
    Public directora As String
    Public cveTipoUnidad As String
    Public guarderia As String
    ''' <summary>
    ''' Both Integer fields stay 0 until the caller sets them.
    ''' </summary>
    Public yearC As Integer
    ''' <summary>
    ''' Month and year are kept apart from the date pickers. Nothing here copies dtIni, dtMes or
    ''' dtFin into these fields, or these fields into the pickers.
    ''' </summary>
    Public mesC As Integer

    ''' <summary>
    ''' Room codes are kept as strings, not numbers. The regular rooms (101–111) and special rooms
    ''' (112–115) do not overlap.
    ''' </summary>
    Private salasRegulares() As String = {"101", "102", "103", "104", "105", "106", "107", "108", "109", "110", "111"}
    Private salasEspeciales() As String = {"112", "113", "114", "115"}

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because until then every
    ''' WithEvents control field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' InitializeComponent never assigns components, so it stays Nothing unless other code
            ' fills it; this check avoids a NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' MyBase.Dispose sits in Finally so the base form still releases its resources even if
            ' disposing the component container throws.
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
        Me.gbPeriodo = New System.Windows.Forms.GroupBox()
        Me.dtFin = New System.Windows.Forms.DateTimePicker()
        Me.dtSemana = New System.Windows.Forms.DateTimePicker()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.dtIni = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaFinal = New System.Windows.Forms.Label()
        Me.lblDiaSemana = New System.Windows.Forms.Label()
        Me.lblFechaInicial = New System.Windows.Forms.Label()
        Me.gbSala = New System.Windows.Forms.GroupBox()
        Me.cbturno = New System.Windows.Forms.ComboBox()
        Me.cbSala = New System.Windows.Forms.ComboBox()
        Me.lblTurno = New System.Windows.Forms.Label()
        Me.lblSala = New System.Windows.Forms.Label()
        Me.gbOpciones = New System.Windows.Forms.GroupBox()
        Me.rbNutricion = New System.Windows.Forms.RadioButton()
        Me.rbAsistencia = New System.Windows.Forms.RadioButton()
        Me.rbEstadistico = New System.Windows.Forms.RadioButton()
        Me.rbRecogenNinos = New System.Windows.Forms.RadioButton()
        Me.rbNuevoIngreso = New System.Windows.Forms.RadioButton()
        Me.rbIndicadores = New System.Windows.Forms.RadioButton()
        Me.rbMadresDRARONO = New System.Windows.Forms.RadioButton()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbPeriodo.SuspendLayout()
        Me.gbSala.SuspendLayout()
        Me.gbOpciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPeriodo
        '
        Me.gbPeriodo.Controls.Add(Me.dtFin)
        Me.gbPeriodo.Controls.Add(Me.dtSemana)
        Me.gbPeriodo.Controls.Add(Me.dtMes)
        Me.gbPeriodo.Controls.Add(Me.dtIni)
        Me.gbPeriodo.Controls.Add(Me.lblFechaFinal)
        Me.gbPeriodo.Controls.Add(Me.lblDiaSemana)
        Me.gbPeriodo.Controls.Add(Me.lblFechaInicial)
        Me.gbPeriodo.Location = New System.Drawing.Point(12, 201)
        Me.gbPeriodo.Name = "gbPeriodo"
        Me.gbPeriodo.Size = New System.Drawing.Size(508, 52)
        Me.gbPeriodo.TabIndex = 1
        Me.gbPeriodo.TabStop = False
        Me.gbPeriodo.Text = "Periodo"
        '
        'dtFin
        '
        Me.dtFin.CustomFormat = "MMMM/ yyyy"
        Me.dtFin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFin.Location = New System.Drawing.Point(345, 21)
        Me.dtFin.Name = "dtFin"
        Me.dtFin.ShowUpDown = True
        Me.dtFin.Size = New System.Drawing.Size(123, 20)
        Me.dtFin.TabIndex = 6
        '
        'dtSemana
        '
        Me.dtSemana.CustomFormat = "dd  /  MMM  /  yyyyy"
        Me.dtSemana.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtSemana.Location = New System.Drawing.Point(241, 21)
        Me.dtSemana.Name = "dtSemana"
        Me.dtSemana.ShowUpDown = True
        Me.dtSemana.Size = New System.Drawing.Size(126, 20)
        Me.dtSemana.TabIndex = 4
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMMyyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(237, 21)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(130, 20)
        Me.dtMes.TabIndex = 3
        '
        'dtIni
        '
        Me.dtIni.CustomFormat = "MMMM/ yyyy"
        Me.dtIni.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtIni.Location = New System.Drawing.Point(79, 21)
        Me.dtIni.MinDate = New Date(2004, 1, 1, 0, 0, 0, 0)
        Me.dtIni.Name = "dtIni"
        Me.dtIni.ShowUpDown = True
        Me.dtIni.Size = New System.Drawing.Size(152, 20)
        Me.dtIni.TabIndex = 1
        '
        'lblFechaFinal
        '
        Me.lblFechaFinal.AutoSize = True
        Me.lblFechaFinal.Location = New System.Drawing.Point(277, 25)
        Me.lblFechaFinal.Name = "lblFechaFinal"
        Me.lblFechaFinal.Size = New System.Drawing.Size(62, 13)
        Me.lblFechaFinal.TabIndex = 5
        Me.lblFechaFinal.Text = "Fecha Final"
        '
        'lblDiaSemana
        '
        Me.lblDiaSemana.AutoSize = True
        Me.lblDiaSemana.Location = New System.Drawing.Point(138, 25)
        Me.lblDiaSemana.Name = "lblDiaSemana"
        Me.lblDiaSemana.Size = New System.Drawing.Size(97, 13)
        Me.lblDiaSemana.TabIndex = 2
        Me.lblDiaSemana.Text = "Día de la semana: "
        '
        'lblFechaInicial
        '
        Me.lblFechaInicial.AutoSize = True
        Me.lblFechaInicial.Location = New System.Drawing.Point(6, 25)
        Me.lblFechaInicial.Name = "lblFechaInicial"
        Me.lblFechaInicial.Size = New System.Drawing.Size(67, 13)
        Me.lblFechaInicial.TabIndex = 0
        Me.lblFechaInicial.Text = "Fecha Inicial"
        '
        'gbSala
        '
        Me.gbSala.Controls.Add(Me.cbturno)
        Me.gbSala.Controls.Add(Me.cbSala)
        Me.gbSala.Controls.Add(Me.lblTurno)
        Me.gbSala.Controls.Add(Me.lblSala)
        Me.gbSala.Location = New System.Drawing.Point(8, 259)
        Me.gbSala.Name = "gbSala"
        Me.gbSala.Size = New System.Drawing.Size(508, 58)
        Me.gbSala.TabIndex = 2
        Me.gbSala.TabStop = False
        Me.gbSala.Text = "Sala"
        '
        'cbturno
        '
        Me.cbturno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbturno.FormattingEnabled = True
        Me.cbturno.Location = New System.Drawing.Point(296, 20)
        Me.cbturno.Name = "cbturno"
        Me.cbturno.Size = New System.Drawing.Size(187, 21)
        Me.cbturno.TabIndex = 3
        '
        'cbSala
        '
        Me.cbSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSala.FormattingEnabled = True
        Me.cbSala.Location = New System.Drawing.Point(48, 20)
        Me.cbSala.Name = "cbSala"
        Me.cbSala.Size = New System.Drawing.Size(183, 21)
        Me.cbSala.TabIndex = 1
        '
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.Location = New System.Drawing.Point(249, 23)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Size = New System.Drawing.Size(41, 13)
        Me.lblTurno.TabIndex = 2
        Me.lblTurno.Text = "Turno :"
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(5, 23)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Size = New System.Drawing.Size(34, 13)
        Me.lblSala.TabIndex = 0
        Me.lblSala.Text = "Sala :"
        '
        'gbOpciones
        '
        Me.gbOpciones.Controls.Add(Me.rbNutricion)
        Me.gbOpciones.Controls.Add(Me.rbAsistencia)
        Me.gbOpciones.Controls.Add(Me.rbEstadistico)
        Me.gbOpciones.Controls.Add(Me.rbRecogenNinos)
        Me.gbOpciones.Controls.Add(Me.rbNuevoIngreso)
        Me.gbOpciones.Controls.Add(Me.rbIndicadores)
        Me.gbOpciones.Controls.Add(Me.rbMadresDRARONO)
        Me.gbOpciones.Location = New System.Drawing.Point(8, 5)
        Me.gbOpciones.Name = "gbOpciones"
        Me.gbOpciones.Size = New System.Drawing.Size(508, 190)
        Me.gbOpciones.TabIndex = 0
        Me.gbOpciones.TabStop = False
        Me.gbOpciones.Text = "Reportes"
        '
        'rbNutricion
        '
        Me.rbNutricion.AutoSize = True
        Me.rbNutricion.Location = New System.Drawing.Point(306, 84)
        Me.rbNutricion.Name = "rbNutricion"
        Me.rbNutricion.Size = New System.Drawing.Size(194, 17)
        Me.rbNutricion.TabIndex = 7
        Me.rbNutricion.Text = "Reporte Diario Servicio de Nutrición"
        Me.rbNutricion.UseVisualStyleBackColor = True
        '
        'rbAsistencia
        '
        Me.rbAsistencia.AutoSize = True
        Me.rbAsistencia.Location = New System.Drawing.Point(306, 51)
        Me.rbAsistencia.Name = "rbAsistencia"
        Me.rbAsistencia.Size = New System.Drawing.Size(118, 17)
        Me.rbAsistencia.TabIndex = 5
        Me.rbAsistencia.Text = "Listas de Asistencia"
        Me.rbAsistencia.UseVisualStyleBackColor = True
        '
        'rbEstadistico
        '
        Me.rbEstadistico.AutoSize = True
        Me.rbEstadistico.Location = New System.Drawing.Point(9, 51)
        Me.rbEstadistico.Name = "rbEstadistico"
        Me.rbEstadistico.Size = New System.Drawing.Size(119, 17)
        Me.rbEstadistico.TabIndex = 3
        Me.rbEstadistico.Text = "Reporte Estadístico"
        Me.rbEstadistico.UseVisualStyleBackColor = True
        '
        'rbRecogenNinos
        '
        Me.rbRecogenNinos.AutoSize = True
        Me.rbRecogenNinos.Location = New System.Drawing.Point(306, 19)
        Me.rbRecogenNinos.Name = "rbRecogenNinos"
        Me.rbRecogenNinos.Size = New System.Drawing.Size(140, 17)
        Me.rbRecogenNinos.TabIndex = 1
        Me.rbRecogenNinos.Text = "Reporte Recogen Niños"
        Me.rbRecogenNinos.UseVisualStyleBackColor = True
        '
        'rbNuevoIngreso
        '
        Me.rbNuevoIngreso.Location = New System.Drawing.Point(9, 108)
        Me.rbNuevoIngreso.Name = "rbNuevoIngreso"
        Me.rbNuevoIngreso.Size = New System.Drawing.Size(291, 31)
        Me.rbNuevoIngreso.TabIndex = 6
        Me.rbNuevoIngreso.Text = "Relación semanal de niños que ingresan a la guardería"
        Me.rbNuevoIngreso.UseVisualStyleBackColor = True
        '
        'rbIndicadores
        '
        Me.rbIndicadores.AutoSize = True
        Me.rbIndicadores.Location = New System.Drawing.Point(9, 84)
        Me.rbIndicadores.Name = "rbIndicadores"
        Me.rbIndicadores.Size = New System.Drawing.Size(187, 17)
        Me.rbIndicadores.TabIndex = 4
        Me.rbIndicadores.Text = "Indicadores Básicos de Operación"
        Me.rbIndicadores.UseVisualStyleBackColor = True
        '
        'rbMadresDRARONO
        '
        Me.rbMadresDRARONO.AutoSize = True
        Me.rbMadresDRARONO.Location = New System.Drawing.Point(9, 19)
        Me.rbMadresDRARONO.Name = "rbMadresDRARONO"
        Me.rbMadresDRARONO.Size = New System.Drawing.Size(262, 17)
        Me.rbMadresDRARONO.TabIndex = 0
        Me.rbMadresDRARONO.Text = "Madres DRARONO Usuarias del Servicio de Guarderías"
        Me.rbMadresDRARONO.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Location = New System.Drawing.Point(339, 323)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(75, 23)
        Me.btnImprimir.TabIndex = 3
        Me.btnImprimir.Text = "&Vista Previa"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(441, 323)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmReportes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(526, 358)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.gbOpciones)
        Me.Controls.Add(Me.gbSala)
        Me.Controls.Add(Me.gbPeriodo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reportes"
        Me.TransparencyKey = System.Drawing.Color.Empty
        Me.gbPeriodo.ResumeLayout(False)
        Me.gbPeriodo.PerformLayout()
        Me.gbSala.ResumeLayout(False)
        Me.gbSala.PerformLayout()
        Me.gbOpciones.ResumeLayout(False)
        Me.gbOpciones.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers, so renaming one of these fields breaks
    ''' any handler tied to it.
    ''' </summary>
    Friend WithEvents gbPeriodo As System.Windows.Forms.GroupBox
    Friend WithEvents gbSala As System.Windows.Forms.GroupBox
    Friend WithEvents gbOpciones As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' All seven radio buttons share gbOpciones, so checking one clears the others. None starts
    ''' checked, because InitializeComponent never sets Checked.
    ''' </summary>
    Friend WithEvents rbMadresDRARONO As System.Windows.Forms.RadioButton
    Friend WithEvents rbIndicadores As System.Windows.Forms.RadioButton
    Friend WithEvents rbNuevoIngreso As System.Windows.Forms.RadioButton
    Friend WithEvents rbRecogenNinos As System.Windows.Forms.RadioButton
    Friend WithEvents rbEstadistico As System.Windows.Forms.RadioButton
    Friend WithEvents rbAsistencia As System.Windows.Forms.RadioButton
    Friend WithEvents rbNutricion As System.Windows.Forms.RadioButton
    Friend WithEvents lblFechaInicial As System.Windows.Forms.Label
    Friend WithEvents lblDiaSemana As System.Windows.Forms.Label
    Friend WithEvents lblFechaFinal As System.Windows.Forms.Label
    ''' <summary>
    ''' dtIni is the only picker with a MinDate, so dtFin, dtMes and dtSemana take any date the
    ''' control allows. dtIni and dtFin display month and year only, while dtSemana also displays
    ''' the day.
    ''' </summary>
    Friend WithEvents dtIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtSemana As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents lblTurno As System.Windows.Forms.Label
    ''' <summary>
    ''' Both combo boxes use DropDownList, so the user can only pick existing items.
    ''' InitializeComponent adds none, so they start empty and SelectedItem stays Nothing until
    ''' items are added.
    ''' </summary>
    Friend WithEvents cbSala As System.Windows.Forms.ComboBox
    Friend WithEvents cbturno As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The ampersands in the button captions make Alt+V and Alt+S access keys. btnImprimir's
    ''' caption reads Vista Previa.
    ''' </summary>
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
