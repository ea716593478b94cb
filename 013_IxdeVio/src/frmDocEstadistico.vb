<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDocEstadistico
    Inherits AbstractForm

    ''' <summary>
    ''' Private, so only members of this class can set or read it; the public fields below are plain
    ''' fields with no property logic, so callers can assign them before showing the form and
    ''' nothing checks their values.
    ''' </summary>
    Private nomPersona As String
    Public guarderia As String
    Public deleg As String
    Public cveTipoUnidad As String
    Public uni As String
    Public directora As String
    Public CveTipoDocumento As String

    ''' <summary>
    ''' The regular room codes run from 101 to 111 and the special codes from 112 to 115, so the two
    ''' lists do not overlap.
    ''' </summary>
    Private salasRegulares() As String = {"101", "102", "103", "104", "105", "106", "107", "108", "109", "110", "111"}
    ''' <summary>
    ''' Codes are kept as strings, so any match against these arrays is a text comparison: a numeric
    ''' room code must first become its plain string form (112 becomes "112"), and a padded form
    ''' such as "0112" would not match.
    ''' </summary>
    Private salasEspeciales() As String = {"112", "113", "114", "115"}

    ''' <summary>
    ''' InitializeComponent must run before any control is used, because every control field is
    ''' Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container stays Nothing until the designer adds a component that needs one, so
            ' it is checked before disposing.
            If disposing AndAlso components IsNot Nothing Then
                ' This releases only the components registered in the container; child controls
                ' are disposed by the base Form through its Controls collection.
                components.Dispose()
            End If
        Finally
            ' The base call runs whether disposing is True (explicit Dispose) or False
            ' (finalizer), so window handles are released on both paths.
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
        Me.gbRepEstadisticos = New System.Windows.Forms.GroupBox()
        Me.rbnSuspensionDefinitivo = New System.Windows.Forms.RadioButton()
        Me.rbnSuspensionTemporaL = New System.Windows.Forms.RadioButton()
        Me.rbnEnvioOrdinario = New System.Windows.Forms.RadioButton()
        Me.btnExaminarLlavePrivada = New System.Windows.Forms.Button()
        Me.tbArchivoLlavePrivada = New System.Windows.Forms.TextBox()
        Me.lblArchivoLlavePrivada = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.tbPwdCertificado = New System.Windows.Forms.TextBox()
        Me.lblPwdCert = New System.Windows.Forms.Label()
        Me.btnExaminarCertificado = New System.Windows.Forms.Button()
        Me.tbArchivoCertificado = New System.Windows.Forms.TextBox()
        Me.lblArchivoCertificado = New System.Windows.Forms.Label()
        Me.txtRFC = New System.Windows.Forms.TextBox()
        Me.lblRFC = New System.Windows.Forms.Label()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.lblMesAnio = New System.Windows.Forms.Label()
        Me.pbEnvio = New System.Windows.Forms.ProgressBar()
        Me.btsalir = New System.Windows.Forms.Button()
        Me.btEnvia = New System.Windows.Forms.Button()
        Me.dgEnvios = New System.Windows.Forms.DataGridView()
        Me.sMesInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sTipoDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFecha_Envio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnVistaPrevia = New System.Windows.Forms.Button()
        Me.OFDSUA = New System.Windows.Forms.OpenFileDialog()
        Me.btnGenerarListasAsistencias = New System.Windows.Forms.Button()
        Me.SFDSUA = New System.Windows.Forms.SaveFileDialog()
        Me.lblMsgGenerarLA = New System.Windows.Forms.Label()
        Me.gbRepEstadisticos.SuspendLayout()
        CType(Me.dgEnvios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbRepEstadisticos
        '
        Me.gbRepEstadisticos.Controls.Add(Me.rbnSuspensionDefinitivo)
        Me.gbRepEstadisticos.Controls.Add(Me.rbnSuspensionTemporaL)
        Me.gbRepEstadisticos.Controls.Add(Me.rbnEnvioOrdinario)
        Me.gbRepEstadisticos.Controls.Add(Me.btnExaminarLlavePrivada)
        Me.gbRepEstadisticos.Controls.Add(Me.tbArchivoLlavePrivada)
        Me.gbRepEstadisticos.Controls.Add(Me.lblArchivoLlavePrivada)
        Me.gbRepEstadisticos.Controls.Add(Me.lblInfo)
        Me.gbRepEstadisticos.Controls.Add(Me.tbPwdCertificado)
        Me.gbRepEstadisticos.Controls.Add(Me.lblPwdCert)
        Me.gbRepEstadisticos.Controls.Add(Me.btnExaminarCertificado)
        Me.gbRepEstadisticos.Controls.Add(Me.tbArchivoCertificado)
        Me.gbRepEstadisticos.Controls.Add(Me.lblArchivoCertificado)
        Me.gbRepEstadisticos.Controls.Add(Me.txtRFC)
        Me.gbRepEstadisticos.Controls.Add(Me.lblRFC)
        Me.gbRepEstadisticos.Controls.Add(Me.dtMes)
        Me.gbRepEstadisticos.Controls.Add(Me.lblMesAnio)
        Me.gbRepEstadisticos.Location = New System.Drawing.Point(16, 12)
        Me.gbRepEstadisticos.Name = "gbRepEstadisticos"
        Me.gbRepEstadisticos.Size = New System.Drawing.Size(398, 260)
        Me.gbRepEstadisticos.TabIndex = 0
        Me.gbRepEstadisticos.TabStop = False
        Me.gbRepEstadisticos.Text = "Documentos Estadísticos"
        '
        'rbnSuspensionDefinitivo
        '
        Me.rbnSuspensionDefinitivo.AutoSize = True
        Me.rbnSuspensionDefinitivo.Location = New System.Drawing.Point(159, 79)
        Me.rbnSuspensionDefinitivo.Name = "rbnSuspensionDefinitivo"
        Me.rbnSuspensionDefinitivo.Size = New System.Drawing.Size(235, 17)
        Me.rbnSuspensionDefinitivo.TabIndex = 15
        Me.rbnSuspensionDefinitivo.TabStop = True
        Me.rbnSuspensionDefinitivo.Text = "Envío por Suspensión del Servicio Definitivo"
        Me.rbnSuspensionDefinitivo.UseVisualStyleBackColor = True
        '
        'rbnSuspensionTemporaL
        '
        Me.rbnSuspensionTemporaL.AutoSize = True
        Me.rbnSuspensionTemporaL.Location = New System.Drawing.Point(159, 46)
        Me.rbnSuspensionTemporaL.Name = "rbnSuspensionTemporaL"
        Me.rbnSuspensionTemporaL.Size = New System.Drawing.Size(238, 30)
        Me.rbnSuspensionTemporaL.TabIndex = 14
        Me.rbnSuspensionTemporaL.TabStop = True
        Me.rbnSuspensionTemporaL.Text = "Envío por Suspensión del Servicio Temporal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mayor a 30 días"
        Me.rbnSuspensionTemporaL.UseVisualStyleBackColor = True
        '
        'rbnEnvioOrdinario
        '
        Me.rbnEnvioOrdinario.AutoSize = True
        Me.rbnEnvioOrdinario.Location = New System.Drawing.Point(159, 24)
        Me.rbnEnvioOrdinario.Name = "rbnEnvioOrdinario"
        Me.rbnEnvioOrdinario.Size = New System.Drawing.Size(99, 17)
        Me.rbnEnvioOrdinario.TabIndex = 13
        Me.rbnEnvioOrdinario.TabStop = True
        Me.rbnEnvioOrdinario.Text = "Envío Ordinario"
        Me.rbnEnvioOrdinario.UseVisualStyleBackColor = True
        '
        'btnExaminarLlavePrivada
        '
        Me.btnExaminarLlavePrivada.Location = New System.Drawing.Point(316, 165)
        Me.btnExaminarLlavePrivada.Name = "btnExaminarLlavePrivada"
        Me.btnExaminarLlavePrivada.Size = New System.Drawing.Size(75, 23)
        Me.btnExaminarLlavePrivada.TabIndex = 12
        Me.btnExaminarLlavePrivada.Text = "Examinar..."
        Me.btnExaminarLlavePrivada.UseVisualStyleBackColor = True
        '
        'tbArchivoLlavePrivada
        '
        Me.tbArchivoLlavePrivada.Location = New System.Drawing.Point(10, 165)
        Me.tbArchivoLlavePrivada.MaxLength = 500
        Me.tbArchivoLlavePrivada.Name = "tbArchivoLlavePrivada"
        Me.tbArchivoLlavePrivada.Size = New System.Drawing.Size(298, 20)
        Me.tbArchivoLlavePrivada.TabIndex = 11
        Me.tbArchivoLlavePrivada.Text = "C:\"
        '
        'lblArchivoLlavePrivada
        '
        Me.lblArchivoLlavePrivada.AutoSize = True
        Me.lblArchivoLlavePrivada.Location = New System.Drawing.Point(7, 149)
        Me.lblArchivoLlavePrivada.Name = "lblArchivoLlavePrivada"
        Me.lblArchivoLlavePrivada.Size = New System.Drawing.Size(206, 13)
        Me.lblArchivoLlavePrivada.TabIndex = 10
        Me.lblArchivoLlavePrivada.Text = "Seleccione su llave privada (Archivo .Key)"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!)
        Me.lblInfo.ForeColor = System.Drawing.Color.Red
        Me.lblInfo.Location = New System.Drawing.Point(6, 235)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(329, 12)
        Me.lblInfo.TabIndex = 9
        Me.lblInfo.Text = "IMPORTANTE: Deberá estar conectado a Internet para enviar los documentos."
        '
        'tbPwdCertificado
        '
        Me.tbPwdCertificado.Location = New System.Drawing.Point(10, 204)
        Me.tbPwdCertificado.MaxLength = 30
        Me.tbPwdCertificado.Name = "tbPwdCertificado"
        Me.tbPwdCertificado.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPwdCertificado.Size = New System.Drawing.Size(110, 20)
        Me.tbPwdCertificado.TabIndex = 8
        '
        'lblPwdCert
        '
        Me.lblPwdCert.AutoSize = True
        Me.lblPwdCert.Location = New System.Drawing.Point(7, 188)
        Me.lblPwdCert.Name = "lblPwdCert"
        Me.lblPwdCert.Size = New System.Drawing.Size(210, 13)
        Me.lblPwdCert.TabIndex = 7
        Me.lblPwdCert.Text = "Capture la contraseña del certificado digital"
        '
        'btnExaminarCertificado
        '
        Me.btnExaminarCertificado.Location = New System.Drawing.Point(317, 125)
        Me.btnExaminarCertificado.Name = "btnExaminarCertificado"
        Me.btnExaminarCertificado.Size = New System.Drawing.Size(75, 23)
        Me.btnExaminarCertificado.TabIndex = 6
        Me.btnExaminarCertificado.Text = "Examinar..."
        Me.btnExaminarCertificado.UseVisualStyleBackColor = True
        '
        'tbArchivoCertificado
        '
        Me.tbArchivoCertificado.Location = New System.Drawing.Point(10, 125)
        Me.tbArchivoCertificado.MaxLength = 500
        Me.tbArchivoCertificado.Name = "tbArchivoCertificado"
        Me.tbArchivoCertificado.Size = New System.Drawing.Size(299, 20)
        Me.tbArchivoCertificado.TabIndex = 5
        Me.tbArchivoCertificado.Text = "C:\"
        '
        'lblArchivoCertificado
        '
        Me.lblArchivoCertificado.AutoSize = True
        Me.lblArchivoCertificado.Location = New System.Drawing.Point(7, 109)
        Me.lblArchivoCertificado.Name = "lblArchivoCertificado"
        Me.lblArchivoCertificado.Size = New System.Drawing.Size(223, 13)
        Me.lblArchivoCertificado.TabIndex = 4
        Me.lblArchivoCertificado.Text = "Seleccione su certificado digital (Archivo .Cer)"
        '
        'txtRFC
        '
        Me.txtRFC.Location = New System.Drawing.Point(10, 81)
        Me.txtRFC.MaxLength = 13
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Size = New System.Drawing.Size(125, 20)
        Me.txtRFC.TabIndex = 3
        '
        'lblRFC
        '
        Me.lblRFC.AutoSize = True
        Me.lblRFC.Location = New System.Drawing.Point(7, 65)
        Me.lblRFC.Name = "lblRFC"
        Me.lblRFC.Size = New System.Drawing.Size(37, 13)
        Me.lblRFC.TabIndex = 2
        Me.lblRFC.Text = "R.F.C."
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMMyyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(10, 37)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(125, 20)
        Me.dtMes.TabIndex = 1
        '
        'lblMesAnio
        '
        Me.lblMesAnio.AutoSize = True
        Me.lblMesAnio.Location = New System.Drawing.Point(7, 20)
        Me.lblMesAnio.Name = "lblMesAnio"
        Me.lblMesAnio.Size = New System.Drawing.Size(57, 13)
        Me.lblMesAnio.TabIndex = 0
        Me.lblMesAnio.Text = "Mes Envio"
        '
        'pbEnvio
        '
        Me.pbEnvio.Location = New System.Drawing.Point(17, 278)
        Me.pbEnvio.Name = "pbEnvio"
        Me.pbEnvio.Size = New System.Drawing.Size(216, 23)
        Me.pbEnvio.TabIndex = 1
        '
        'btsalir
        '
        Me.btsalir.Location = New System.Drawing.Point(339, 278)
        Me.btsalir.Name = "btsalir"
        Me.btsalir.Size = New System.Drawing.Size(75, 23)
        Me.btsalir.TabIndex = 3
        Me.btsalir.Text = "Salir"
        Me.btsalir.UseVisualStyleBackColor = True
        '
        'btEnvia
        '
        Me.btEnvia.Location = New System.Drawing.Point(249, 278)
        Me.btEnvia.Name = "btEnvia"
        Me.btEnvia.Size = New System.Drawing.Size(75, 23)
        Me.btEnvia.TabIndex = 2
        Me.btEnvia.Text = "Enviar"
        Me.btEnvia.UseVisualStyleBackColor = True
        '
        'dgEnvios
        '
        Me.dgEnvios.AllowUserToResizeRows = False
        Me.dgEnvios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgEnvios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sMesInfo, Me.sTipoDocumento, Me.dFecha_Envio, Me.sFolio})
        Me.dgEnvios.Location = New System.Drawing.Point(17, 307)
        Me.dgEnvios.Name = "dgEnvios"
        Me.dgEnvios.ReadOnly = True
        Me.dgEnvios.Size = New System.Drawing.Size(397, 150)
        Me.dgEnvios.TabIndex = 4
        '
        'sMesInfo
        '
        Me.sMesInfo.HeaderText = "MesInfo"
        Me.sMesInfo.Name = "sMesInfo"
        Me.sMesInfo.ReadOnly = True
        Me.sMesInfo.Visible = False
        Me.sMesInfo.Width = 120
        '
        'sTipoDocumento
        '
        Me.sTipoDocumento.HeaderText = "Mes"
        Me.sTipoDocumento.Name = "sTipoDocumento"
        Me.sTipoDocumento.ReadOnly = True
        '
        'dFecha_Envio
        '
        Me.dFecha_Envio.HeaderText = "Fecha Envío"
        Me.dFecha_Envio.Name = "dFecha_Envio"
        Me.dFecha_Envio.ReadOnly = True
        Me.dFecha_Envio.Width = 120
        '
        'sFolio
        '
        Me.sFolio.HeaderText = "Folio"
        Me.sFolio.Name = "sFolio"
        Me.sFolio.ReadOnly = True
        Me.sFolio.Width = 120
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Location = New System.Drawing.Point(341, 479)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(75, 23)
        Me.btnVistaPrevia.TabIndex = 5
        Me.btnVistaPrevia.Text = "Vista Previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'OFDSUA
        '
        Me.OFDSUA.FileName = "OpenFileDialog1"
        '
        'btnGenerarListasAsistencias
        '
        Me.btnGenerarListasAsistencias.Location = New System.Drawing.Point(19, 479)
        Me.btnGenerarListasAsistencias.Name = "btnGenerarListasAsistencias"
        Me.btnGenerarListasAsistencias.Size = New System.Drawing.Size(156, 23)
        Me.btnGenerarListasAsistencias.TabIndex = 6
        Me.btnGenerarListasAsistencias.Text = "Generar Listas de Asistencias"
        Me.btnGenerarListasAsistencias.UseVisualStyleBackColor = True
        '
        'SFDSUA
        '
        Me.SFDSUA.FileName = "SaveFileDialog1"
        '
        'lblMsgGenerarLA
        '
        Me.lblMsgGenerarLA.AutoSize = True
        Me.lblMsgGenerarLA.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!)
        Me.lblMsgGenerarLA.ForeColor = System.Drawing.Color.Red
        Me.lblMsgGenerarLA.Location = New System.Drawing.Point(17, 460)
        Me.lblMsgGenerarLA.Name = "lblMsgGenerarLA"
        Me.lblMsgGenerarLA.Size = New System.Drawing.Size(0, 12)
        Me.lblMsgGenerarLA.TabIndex = 10
        '
        'frmDocEstadistico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(428, 507)
        Me.Controls.Add(Me.lblMsgGenerarLA)
        Me.Controls.Add(Me.btnGenerarListasAsistencias)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.dgEnvios)
        Me.Controls.Add(Me.btEnvia)
        Me.Controls.Add(Me.btsalir)
        Me.Controls.Add(Me.pbEnvio)
        Me.Controls.Add(Me.gbRepEstadisticos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDocEstadistico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reportes Estadísticos"
        Me.gbRepEstadisticos.ResumeLayout(False)
        Me.gbRepEstadisticos.PerformLayout()
        CType(Me.dgEnvios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses in the other partial file bind to these controls, so
    ''' renaming a field without renaming its handlers breaks the binding.
    ''' </summary>
    Friend WithEvents gbRepEstadisticos As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Minimum and Maximum keep their defaults of 0 and 100, so any Value set on it must stay in
    ''' that range unless Maximum is changed first.
    ''' </summary>
    Friend WithEvents pbEnvio As System.Windows.Forms.ProgressBar
    Friend WithEvents btsalir As System.Windows.Forms.Button
    Friend WithEvents btEnvia As System.Windows.Forms.Button
    ''' <summary>
    ''' The column order is fixed as sMesInfo (hidden), sTipoDocumento (headed "Mes"), dFecha_Envio,
    ''' sFolio, so cell index 0 of a row reads the hidden column.
    ''' </summary>
    Friend WithEvents dgEnvios As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' The custom format shows only month name and year, but Value still carries a full DateTime
    ''' with day and time, which code treating it as a month must ignore.
    ''' </summary>
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMesAnio As System.Windows.Forms.Label
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    ''' <summary>
    ''' The asterisk mask and the 30-character limit affect only display and typing; Text returns
    ''' the characters as typed.
    ''' </summary>
    Friend WithEvents tbPwdCertificado As System.Windows.Forms.TextBox
    Friend WithEvents lblPwdCert As System.Windows.Forms.Label
    Friend WithEvents btnExaminarCertificado As System.Windows.Forms.Button
    Friend WithEvents tbArchivoCertificado As System.Windows.Forms.TextBox
    Friend WithEvents lblArchivoCertificado As System.Windows.Forms.Label
    ''' <summary>
    ''' MaxLength 13 limits only what the user types; text assigned from code is not cut.
    ''' </summary>
    Friend WithEvents txtRFC As System.Windows.Forms.TextBox
    Friend WithEvents lblRFC As System.Windows.Forms.Label
    ''' <summary>
    ''' FileName starts as "OpenFileDialog1", which shows in the dialog's file box unless it is
    ''' reset before ShowDialog; SFDSUA starts the same way with "SaveFileDialog1".
    ''' </summary>
    Friend WithEvents OFDSUA As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnExaminarLlavePrivada As System.Windows.Forms.Button
    Friend WithEvents tbArchivoLlavePrivada As System.Windows.Forms.TextBox
    Friend WithEvents lblArchivoLlavePrivada As System.Windows.Forms.Label
    ''' <summary>
    ''' All three options share the group box, so checking one clears the others; none starts
    ''' checked, so a caller may find no option selected.
    ''' </summary>
    Friend WithEvents rbnSuspensionDefinitivo As System.Windows.Forms.RadioButton
    Friend WithEvents rbnSuspensionTemporaL As System.Windows.Forms.RadioButton
    Friend WithEvents rbnEnvioOrdinario As System.Windows.Forms.RadioButton
    Friend WithEvents sMesInfo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sTipoDocumento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFecha_Envio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGenerarListasAsistencias As System.Windows.Forms.Button
    Friend WithEvents SFDSUA As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' It starts empty with zero width; AutoSize widens it once text is assigned.
    ''' </summary>
    Friend WithEvents lblMsgGenerarLA As System.Windows.Forms.Label
End Class
