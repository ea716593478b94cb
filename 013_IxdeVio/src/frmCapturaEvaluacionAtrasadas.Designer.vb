<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapturaEvaluacionAtrasadas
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBusqueda = New System.Windows.Forms.GroupBox()
        Me.lblMes = New System.Windows.Forms.Label()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.lblNombreNino = New System.Windows.Forms.Label()
        Me.lblEvaluacion = New System.Windows.Forms.Label()
        Me.dgvPreguntas = New System.Windows.Forms.DataGridView()
        Me.colArea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPregunta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRespuesta = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colObservacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbNoCapturada = New System.Windows.Forms.GroupBox()
        Me.lblEstatus = New System.Windows.Forms.Label()
        Me.cbEstatus = New System.Windows.Forms.ComboBox()
        Me.lblObservacion = New System.Windows.Forms.Label()
        Me.txtObservacion = New System.Windows.Forms.TextBox()
        Me.btnNoCapturada = New System.Windows.Forms.Button()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbBusqueda.SuspendLayout()
        CType(Me.dgvPreguntas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbNoCapturada.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbBusqueda
        '
        Me.gbBusqueda.Controls.Add(Me.lblMes)
        Me.gbBusqueda.Controls.Add(Me.dtMes)
        Me.gbBusqueda.Controls.Add(Me.btnBuscar)
        Me.gbBusqueda.Controls.Add(Me.txtCurp)
        Me.gbBusqueda.Controls.Add(Me.lblNombreNino)
        Me.gbBusqueda.Location = New System.Drawing.Point(12, 12)
        Me.gbBusqueda.Name = "gbBusqueda"
        Me.gbBusqueda.Size = New System.Drawing.Size(700, 75)
        Me.gbBusqueda.TabStop = False
        Me.gbBusqueda.Text = "Niño(a)"
        '
        'lblMes
        '
        Me.lblMes.AutoSize = True
        Me.lblMes.Location = New System.Drawing.Point(10, 22)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Text = "Mes:"
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MM/yyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(10, 42)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(90, 20)
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(110, 40)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(80, 24)
        Me.btnBuscar.Text = "&Buscar"
        '
        'txtCurp
        '
        Me.txtCurp.Location = New System.Drawing.Point(200, 42)
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.ReadOnly = True
        Me.txtCurp.Size = New System.Drawing.Size(160, 20)
        '
        'lblNombreNino
        '
        Me.lblNombreNino.Location = New System.Drawing.Point(370, 45)
        Me.lblNombreNino.Name = "lblNombreNino"
        Me.lblNombreNino.Size = New System.Drawing.Size(320, 20)
        '
        'lblEvaluacion
        '
        Me.lblEvaluacion.Location = New System.Drawing.Point(12, 95)
        Me.lblEvaluacion.Name = "lblEvaluacion"
        Me.lblEvaluacion.Size = New System.Drawing.Size(700, 20)
        '
        'dgvPreguntas
        '
        Me.dgvPreguntas.AllowUserToAddRows = False
        Me.dgvPreguntas.AllowUserToDeleteRows = False
        Me.dgvPreguntas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colArea, Me.colPregunta, Me.colRespuesta, Me.colObservacion})
        Me.dgvPreguntas.Location = New System.Drawing.Point(12, 120)
        Me.dgvPreguntas.Name = "dgvPreguntas"
        Me.dgvPreguntas.Size = New System.Drawing.Size(700, 280)
        '
        'colArea
        '
        Me.colArea.HeaderText = "Área"
        Me.colArea.Name = "colArea"
        Me.colArea.ReadOnly = True
        Me.colArea.Width = 120
        '
        'colPregunta
        '
        Me.colPregunta.HeaderText = "Pregunta"
        Me.colPregunta.Name = "colPregunta"
        Me.colPregunta.ReadOnly = True
        Me.colPregunta.Width = 300
        '
        'colRespuesta
        '
        Me.colRespuesta.HeaderText = "Respuesta"
        Me.colRespuesta.Name = "colRespuesta"
        Me.colRespuesta.Width = 120
        '
        'colObservacion
        '
        Me.colObservacion.HeaderText = "Observación"
        Me.colObservacion.Name = "colObservacion"
        Me.colObservacion.Width = 140
        '
        'gbNoCapturada
        '
        Me.gbNoCapturada.Controls.Add(Me.lblEstatus)
        Me.gbNoCapturada.Controls.Add(Me.cbEstatus)
        Me.gbNoCapturada.Controls.Add(Me.lblObservacion)
        Me.gbNoCapturada.Controls.Add(Me.txtObservacion)
        Me.gbNoCapturada.Controls.Add(Me.btnNoCapturada)
        Me.gbNoCapturada.Location = New System.Drawing.Point(12, 405)
        Me.gbNoCapturada.Name = "gbNoCapturada"
        Me.gbNoCapturada.Size = New System.Drawing.Size(700, 55)
        Me.gbNoCapturada.TabStop = False
        Me.gbNoCapturada.Text = "Evaluación no aplicada"
        '
        'lblEstatus
        '
        Me.lblEstatus.AutoSize = True
        Me.lblEstatus.Location = New System.Drawing.Point(10, 24)
        Me.lblEstatus.Name = "lblEstatus"
        Me.lblEstatus.Text = "Motivo:"
        '
        'cbEstatus
        '
        Me.cbEstatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEstatus.Location = New System.Drawing.Point(60, 21)
        Me.cbEstatus.Name = "cbEstatus"
        Me.cbEstatus.Size = New System.Drawing.Size(200, 21)
        '
        'lblObservacion
        '
        Me.lblObservacion.AutoSize = True
        Me.lblObservacion.Location = New System.Drawing.Point(270, 24)
        Me.lblObservacion.Name = "lblObservacion"
        Me.lblObservacion.Text = "Observación:"
        '
        'txtObservacion
        '
        Me.txtObservacion.Location = New System.Drawing.Point(345, 21)
        Me.txtObservacion.Name = "txtObservacion"
        Me.txtObservacion.Size = New System.Drawing.Size(220, 20)
        '
        'btnNoCapturada
        '
        Me.btnNoCapturada.Location = New System.Drawing.Point(575, 19)
        Me.btnNoCapturada.Name = "btnNoCapturada"
        Me.btnNoCapturada.Size = New System.Drawing.Size(115, 24)
        Me.btnNoCapturada.Text = "&No aplicada"
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(530, 470)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(85, 25)
        Me.btnGuardar.Text = "&Guardar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(627, 470)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(85, 25)
        Me.btnSalir.Text = "&Salir"
        '
        'frmCapturaEvaluacionAtrasadas
        '
        Me.ClientSize = New System.Drawing.Size(724, 507)
        Me.Controls.Add(Me.gbBusqueda)
        Me.Controls.Add(Me.lblEvaluacion)
        Me.Controls.Add(Me.dgvPreguntas)
        Me.Controls.Add(Me.gbNoCapturada)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "frmCapturaEvaluacionAtrasadas"
        Me.Text = "Captura de Evaluaciones Atrasadas"
        Me.gbBusqueda.ResumeLayout(False)
        Me.gbBusqueda.PerformLayout()
        CType(Me.dgvPreguntas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbNoCapturada.ResumeLayout(False)
        Me.gbNoCapturada.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbBusqueda As System.Windows.Forms.GroupBox
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents lblEvaluacion As System.Windows.Forms.Label
    Friend WithEvents dgvPreguntas As System.Windows.Forms.DataGridView
    Friend WithEvents colArea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPregunta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRespuesta As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colObservacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gbNoCapturada As System.Windows.Forms.GroupBox
    Friend WithEvents lblEstatus As System.Windows.Forms.Label
    Friend WithEvents cbEstatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblObservacion As System.Windows.Forms.Label
    Friend WithEvents txtObservacion As System.Windows.Forms.TextBox
    Friend WithEvents btnNoCapturada As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
