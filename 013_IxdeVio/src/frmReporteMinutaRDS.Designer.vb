Partial Class frmReporteMinutaRDS
    Inherits AbstractForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblEtiquetaMinutaInicial = New System.Windows.Forms.GroupBox()
        Me.lblStatusProgress = New System.Windows.Forms.Label()
        Me.rdbMinutaOriginal = New System.Windows.Forms.RadioButton()
        Me.rdbMinutaSustituida = New System.Windows.Forms.RadioButton()
        Me.tbcMinutas = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblValorIngredientesSustituidos = New System.Windows.Forms.Label()
        Me.lblIndicadorIngredientesSustituidos = New System.Windows.Forms.Label()
        Me.lblValorFrutaSeleccionada = New System.Windows.Forms.Label()
        Me.lblIndicadorFrutaSeleccionada = New System.Windows.Forms.Label()
        Me.lblValorPlaneado = New System.Windows.Forms.Label()
        Me.lblIndicadorPlaneado = New System.Windows.Forms.Label()
        Me.lblInformacionMinutaDesarrollada = New System.Windows.Forms.Label()
        Me.mtcCalendarMinuta = New System.Windows.Forms.MonthCalendar()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblEtiquetaRangoImpresion = New System.Windows.Forms.Label()
        Me.cmbMinutaFinal = New System.Windows.Forms.ComboBox()
        Me.lblEtiquetaMinutaFinal = New System.Windows.Forms.Label()
        Me.cmbMinutaInicial = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPorcentajeProgess = New System.Windows.Forms.Label()
        Me.pgbMinutaGrupal = New System.Windows.Forms.ProgressBar()
        Me.lblNumeroReporteMinutaProcess = New System.Windows.Forms.Label()
        Me.dgvPeriodosMinutas = New System.Windows.Forms.DataGridView()
        Me.lblEstatusPorcess = New System.Windows.Forms.Label()
        Me.btnVerMinuta = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lblEtiquetaMinutaInicial.SuspendLayout()
        Me.tbcMinutas.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvPeriodosMinutas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblEtiquetaMinutaInicial
        '
        Me.lblEtiquetaMinutaInicial.Controls.Add(Me.lblStatusProgress)
        Me.lblEtiquetaMinutaInicial.Controls.Add(Me.rdbMinutaOriginal)
        Me.lblEtiquetaMinutaInicial.Controls.Add(Me.rdbMinutaSustituida)
        Me.lblEtiquetaMinutaInicial.Controls.Add(Me.tbcMinutas)
        Me.lblEtiquetaMinutaInicial.Location = New System.Drawing.Point(12, 10)
        Me.lblEtiquetaMinutaInicial.Name = "lblEtiquetaMinutaInicial"
        Me.lblEtiquetaMinutaInicial.Size = New System.Drawing.Size(552, 479)
        Me.lblEtiquetaMinutaInicial.TabIndex = 2
        Me.lblEtiquetaMinutaInicial.TabStop = False
        Me.lblEtiquetaMinutaInicial.Text = "Reportes de Minuta Desarrollada."
        '
        'lblStatusProgress
        '
        Me.lblStatusProgress.AutoSize = True
        Me.lblStatusProgress.Location = New System.Drawing.Point(17, 450)
        Me.lblStatusProgress.Name = "lblStatusProgress"
        Me.lblStatusProgress.Size = New System.Drawing.Size(0, 13)
        Me.lblStatusProgress.TabIndex = 5
        '
        'rdbMinutaOriginal
        '
        Me.rdbMinutaOriginal.AutoSize = True
        Me.rdbMinutaOriginal.Checked = True
        Me.rdbMinutaOriginal.Location = New System.Drawing.Point(113, 428)
        Me.rdbMinutaOriginal.Name = "rdbMinutaOriginal"
        Me.rdbMinutaOriginal.Size = New System.Drawing.Size(136, 17)
        Me.rdbMinutaOriginal.TabIndex = 5
        Me.rdbMinutaOriginal.TabStop = True
        Me.rdbMinutaOriginal.Text = "Reporte Minuta Original"
        Me.rdbMinutaOriginal.UseVisualStyleBackColor = True
        '
        'rdbMinutaSustituida
        '
        Me.rdbMinutaSustituida.AutoSize = True
        Me.rdbMinutaSustituida.Location = New System.Drawing.Point(311, 428)
        Me.rdbMinutaSustituida.Name = "rdbMinutaSustituida"
        Me.rdbMinutaSustituida.Size = New System.Drawing.Size(147, 17)
        Me.rdbMinutaSustituida.TabIndex = 6
        Me.rdbMinutaSustituida.Text = "Reporte Minuta Sustituida"
        Me.rdbMinutaSustituida.UseVisualStyleBackColor = True
        '
        'tbcMinutas
        '
        Me.tbcMinutas.Controls.Add(Me.TabPage1)
        Me.tbcMinutas.Controls.Add(Me.TabPage2)
        Me.tbcMinutas.Location = New System.Drawing.Point(6, 25)
        Me.tbcMinutas.Name = "tbcMinutas"
        Me.tbcMinutas.SelectedIndex = 0
        Me.tbcMinutas.Size = New System.Drawing.Size(545, 387)
        Me.tbcMinutas.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblValorIngredientesSustituidos)
        Me.TabPage1.Controls.Add(Me.lblIndicadorIngredientesSustituidos)
        Me.TabPage1.Controls.Add(Me.lblValorFrutaSeleccionada)
        Me.TabPage1.Controls.Add(Me.lblIndicadorFrutaSeleccionada)
        Me.TabPage1.Controls.Add(Me.lblValorPlaneado)
        Me.TabPage1.Controls.Add(Me.lblIndicadorPlaneado)
        Me.TabPage1.Controls.Add(Me.lblInformacionMinutaDesarrollada)
        Me.TabPage1.Controls.Add(Me.mtcCalendarMinuta)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(537, 361)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Por Fecha de Aplicación"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblValorIngredientesSustituidos
        '
        Me.lblValorIngredientesSustituidos.AutoSize = True
        Me.lblValorIngredientesSustituidos.Font = New System.Drawing.Font("Consolas", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorIngredientesSustituidos.Location = New System.Drawing.Point(474, 335)
        Me.lblValorIngredientesSustituidos.Name = "lblValorIngredientesSustituidos"
        Me.lblValorIngredientesSustituidos.Size = New System.Drawing.Size(20, 22)
        Me.lblValorIngredientesSustituidos.TabIndex = 8
        Me.lblValorIngredientesSustituidos.Text = "x"
        '
        'lblIndicadorIngredientesSustituidos
        '
        Me.lblIndicadorIngredientesSustituidos.AutoSize = True
        Me.lblIndicadorIngredientesSustituidos.Location = New System.Drawing.Point(342, 341)
        Me.lblIndicadorIngredientesSustituidos.Name = "lblIndicadorIngredientesSustituidos"
        Me.lblIndicadorIngredientesSustituidos.Size = New System.Drawing.Size(119, 13)
        Me.lblIndicadorIngredientesSustituidos.TabIndex = 7
        Me.lblIndicadorIngredientesSustituidos.Text = "Ingredientes Sustituidos"
        '
        'lblValorFrutaSeleccionada
        '
        Me.lblValorFrutaSeleccionada.AutoSize = True
        Me.lblValorFrutaSeleccionada.Font = New System.Drawing.Font("Consolas", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorFrutaSeleccionada.Location = New System.Drawing.Point(281, 335)
        Me.lblValorFrutaSeleccionada.Name = "lblValorFrutaSeleccionada"
        Me.lblValorFrutaSeleccionada.Size = New System.Drawing.Size(20, 22)
        Me.lblValorFrutaSeleccionada.TabIndex = 6
        Me.lblValorFrutaSeleccionada.Text = "x"
        '
        'lblIndicadorFrutaSeleccionada
        '
        Me.lblIndicadorFrutaSeleccionada.AutoSize = True
        Me.lblIndicadorFrutaSeleccionada.Location = New System.Drawing.Point(171, 341)
        Me.lblIndicadorFrutaSeleccionada.Name = "lblIndicadorFrutaSeleccionada"
        Me.lblIndicadorFrutaSeleccionada.Size = New System.Drawing.Size(99, 13)
        Me.lblIndicadorFrutaSeleccionada.TabIndex = 5
        Me.lblIndicadorFrutaSeleccionada.Text = "Fruta Seleccionada"
        '
        'lblValorPlaneado
        '
        Me.lblValorPlaneado.AutoSize = True
        Me.lblValorPlaneado.Font = New System.Drawing.Font("Consolas", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorPlaneado.Location = New System.Drawing.Point(92, 335)
        Me.lblValorPlaneado.Name = "lblValorPlaneado"
        Me.lblValorPlaneado.Size = New System.Drawing.Size(20, 22)
        Me.lblValorPlaneado.TabIndex = 4
        Me.lblValorPlaneado.Text = "x"
        '
        'lblIndicadorPlaneado
        '
        Me.lblIndicadorPlaneado.AutoSize = True
        Me.lblIndicadorPlaneado.Location = New System.Drawing.Point(33, 341)
        Me.lblIndicadorPlaneado.Name = "lblIndicadorPlaneado"
        Me.lblIndicadorPlaneado.Size = New System.Drawing.Size(52, 13)
        Me.lblIndicadorPlaneado.TabIndex = 3
        Me.lblIndicadorPlaneado.Text = "Planeado"
        '
        'lblInformacionMinutaDesarrollada
        '
        Me.lblInformacionMinutaDesarrollada.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformacionMinutaDesarrollada.Location = New System.Drawing.Point(16, 312)
        Me.lblInformacionMinutaDesarrollada.Name = "lblInformacionMinutaDesarrollada"
        Me.lblInformacionMinutaDesarrollada.Size = New System.Drawing.Size(502, 23)
        Me.lblInformacionMinutaDesarrollada.TabIndex = 2
        Me.lblInformacionMinutaDesarrollada.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mtcCalendarMinuta
        '
        Me.mtcCalendarMinuta.AccessibleRole = System.Windows.Forms.AccessibleRole.Document
        Me.mtcCalendarMinuta.BackColor = System.Drawing.SystemColors.Window
        Me.mtcCalendarMinuta.CalendarDimensions = New System.Drawing.Size(2, 2)
        Me.mtcCalendarMinuta.FirstDayOfWeek = System.Windows.Forms.Day.Monday
        Me.mtcCalendarMinuta.Font = New System.Drawing.Font("Berlin Sans FB", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtcCalendarMinuta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.mtcCalendarMinuta.Location = New System.Drawing.Point(16, 4)
        Me.mtcCalendarMinuta.Margin = New System.Windows.Forms.Padding(0)
        Me.mtcCalendarMinuta.MaxSelectionCount = 1
        Me.mtcCalendarMinuta.Name = "mtcCalendarMinuta"
        Me.mtcCalendarMinuta.ShowWeekNumbers = True
        Me.mtcCalendarMinuta.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblEtiquetaRangoImpresion)
        Me.TabPage2.Controls.Add(Me.cmbMinutaFinal)
        Me.TabPage2.Controls.Add(Me.lblEtiquetaMinutaFinal)
        Me.TabPage2.Controls.Add(Me.cmbMinutaInicial)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.lblPorcentajeProgess)
        Me.TabPage2.Controls.Add(Me.pgbMinutaGrupal)
        Me.TabPage2.Controls.Add(Me.lblNumeroReporteMinutaProcess)
        Me.TabPage2.Controls.Add(Me.dgvPeriodosMinutas)
        Me.TabPage2.Controls.Add(Me.lblEstatusPorcess)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(537, 361)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Por Rango de Minutas"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblEtiquetaRangoImpresion
        '
        Me.lblEtiquetaRangoImpresion.AutoSize = True
        Me.lblEtiquetaRangoImpresion.Location = New System.Drawing.Point(7, 293)
        Me.lblEtiquetaRangoImpresion.Name = "lblEtiquetaRangoImpresion"
        Me.lblEtiquetaRangoImpresion.Size = New System.Drawing.Size(102, 13)
        Me.lblEtiquetaRangoImpresion.TabIndex = 14
        Me.lblEtiquetaRangoImpresion.Text = "Rango de Impresión"
        '
        'cmbMinutaFinal
        '
        Me.cmbMinutaFinal.FormattingEnabled = True
        Me.cmbMinutaFinal.Location = New System.Drawing.Point(470, 290)
        Me.cmbMinutaFinal.Name = "cmbMinutaFinal"
        Me.cmbMinutaFinal.Size = New System.Drawing.Size(50, 21)
        Me.cmbMinutaFinal.TabIndex = 13
        '
        'lblEtiquetaMinutaFinal
        '
        Me.lblEtiquetaMinutaFinal.AutoSize = True
        Me.lblEtiquetaMinutaFinal.Location = New System.Drawing.Point(381, 293)
        Me.lblEtiquetaMinutaFinal.Name = "lblEtiquetaMinutaFinal"
        Me.lblEtiquetaMinutaFinal.Size = New System.Drawing.Size(67, 13)
        Me.lblEtiquetaMinutaFinal.TabIndex = 12
        Me.lblEtiquetaMinutaFinal.Text = "Minuta Final:"
        '
        'cmbMinutaInicial
        '
        Me.cmbMinutaInicial.FormattingEnabled = True
        Me.cmbMinutaInicial.Location = New System.Drawing.Point(321, 290)
        Me.cmbMinutaInicial.Name = "cmbMinutaInicial"
        Me.cmbMinutaInicial.Size = New System.Drawing.Size(54, 21)
        Me.cmbMinutaInicial.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(232, 293)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Minuta Inicial:"
        '
        'lblPorcentajeProgess
        '
        Me.lblPorcentajeProgess.AutoSize = True
        Me.lblPorcentajeProgess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPorcentajeProgess.Location = New System.Drawing.Point(499, 323)
        Me.lblPorcentajeProgess.Name = "lblPorcentajeProgess"
        Me.lblPorcentajeProgess.Size = New System.Drawing.Size(21, 13)
        Me.lblPorcentajeProgess.TabIndex = 9
        Me.lblPorcentajeProgess.Text = "0%"
        '
        'pgbMinutaGrupal
        '
        Me.pgbMinutaGrupal.Location = New System.Drawing.Point(10, 343)
        Me.pgbMinutaGrupal.Name = "pgbMinutaGrupal"
        Me.pgbMinutaGrupal.Size = New System.Drawing.Size(521, 12)
        Me.pgbMinutaGrupal.TabIndex = 8
        '
        'lblNumeroReporteMinutaProcess
        '
        Me.lblNumeroReporteMinutaProcess.AutoSize = True
        Me.lblNumeroReporteMinutaProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroReporteMinutaProcess.Location = New System.Drawing.Point(195, 323)
        Me.lblNumeroReporteMinutaProcess.Name = "lblNumeroReporteMinutaProcess"
        Me.lblNumeroReporteMinutaProcess.Size = New System.Drawing.Size(13, 13)
        Me.lblNumeroReporteMinutaProcess.TabIndex = 6
        Me.lblNumeroReporteMinutaProcess.Text = "0"
        '
        'dgvPeriodosMinutas
        '
        Me.dgvPeriodosMinutas.AllowUserToAddRows = False
        Me.dgvPeriodosMinutas.AllowUserToDeleteRows = False
        Me.dgvPeriodosMinutas.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPeriodosMinutas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPeriodosMinutas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPeriodosMinutas.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPeriodosMinutas.Location = New System.Drawing.Point(6, 6)
        Me.dgvPeriodosMinutas.MultiSelect = False
        Me.dgvPeriodosMinutas.Name = "dgvPeriodosMinutas"
        Me.dgvPeriodosMinutas.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPeriodosMinutas.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPeriodosMinutas.RowTemplate.Height = 18
        Me.dgvPeriodosMinutas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPeriodosMinutas.Size = New System.Drawing.Size(525, 278)
        Me.dgvPeriodosMinutas.TabIndex = 0
        '
        'lblEstatusPorcess
        '
        Me.lblEstatusPorcess.AutoSize = True
        Me.lblEstatusPorcess.Location = New System.Drawing.Point(7, 323)
        Me.lblEstatusPorcess.Name = "lblEstatusPorcess"
        Me.lblEstatusPorcess.Size = New System.Drawing.Size(192, 13)
        Me.lblEstatusPorcess.TabIndex = 5
        Me.lblEstatusPorcess.Text = "Procesando el reporte de la minuta N°: "
        '
        'btnVerMinuta
        '
        Me.btnVerMinuta.Location = New System.Drawing.Point(369, 495)
        Me.btnVerMinuta.Name = "btnVerMinuta"
        Me.btnVerMinuta.Size = New System.Drawing.Size(101, 23)
        Me.btnVerMinuta.TabIndex = 3
        Me.btnVerMinuta.Text = "Generar Reporte"
        Me.btnVerMinuta.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(488, 495)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "&Salir"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmReporteMinutaRDS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(576, 524)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnVerMinuta)
        Me.Controls.Add(Me.lblEtiquetaMinutaInicial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReporteMinutaRDS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reportes Minuta Desarrollada por Regimen, Día y Servicio"
        Me.lblEtiquetaMinutaInicial.ResumeLayout(False)
        Me.lblEtiquetaMinutaInicial.PerformLayout()
        Me.tbcMinutas.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgvPeriodosMinutas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblEtiquetaMinutaInicial As System.Windows.Forms.GroupBox
    Friend WithEvents btnVerMinuta As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents tbcMinutas As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private WithEvents dgvPeriodosMinutas As System.Windows.Forms.DataGridView
    Friend WithEvents lblEstatusPorcess As System.Windows.Forms.Label
    Friend WithEvents lblNumeroReporteMinutaProcess As System.Windows.Forms.Label
    Friend WithEvents pgbMinutaGrupal As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPorcentajeProgess As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEtiquetaMinutaFinal As System.Windows.Forms.Label
    Friend WithEvents cmbMinutaInicial As System.Windows.Forms.ComboBox
    Friend WithEvents lblEtiquetaRangoImpresion As System.Windows.Forms.Label
    Friend WithEvents cmbMinutaFinal As System.Windows.Forms.ComboBox
    Friend WithEvents rdbMinutaOriginal As System.Windows.Forms.RadioButton
    Friend WithEvents rdbMinutaSustituida As System.Windows.Forms.RadioButton
    Friend WithEvents lblStatusProgress As System.Windows.Forms.Label
    Friend WithEvents lblInformacionMinutaDesarrollada As System.Windows.Forms.Label
End Class
