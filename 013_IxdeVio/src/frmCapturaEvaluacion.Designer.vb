<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapturaEvaluacion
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
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.lblNombreNino = New System.Windows.Forms.Label()
        Me.lblEvaluacion = New System.Windows.Forms.Label()
        Me.dgvPreguntas = New System.Windows.Forms.DataGridView()
        Me.colArea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPregunta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRespuesta = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colObservacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbBusqueda.SuspendLayout()
        CType(Me.dgvPreguntas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBusqueda
        '
        Me.gbBusqueda.Controls.Add(Me.btnBuscar)
        Me.gbBusqueda.Controls.Add(Me.txtCurp)
        Me.gbBusqueda.Controls.Add(Me.lblNombreNino)
        Me.gbBusqueda.Location = New System.Drawing.Point(12, 12)
        Me.gbBusqueda.Name = "gbBusqueda"
        Me.gbBusqueda.Size = New System.Drawing.Size(700, 75)
        Me.gbBusqueda.TabStop = False
        Me.gbBusqueda.Text = "Niño(a)"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(10, 40)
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
        'frmCapturaEvaluacion
        '
        Me.ClientSize = New System.Drawing.Size(724, 507)
        Me.Controls.Add(Me.gbBusqueda)
        Me.Controls.Add(Me.lblEvaluacion)
        Me.Controls.Add(Me.dgvPreguntas)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "frmCapturaEvaluacion"
        Me.Text = "Captura de Evaluación del Desarrollo"
        Me.gbBusqueda.ResumeLayout(False)
        Me.gbBusqueda.PerformLayout()
        CType(Me.dgvPreguntas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbBusqueda As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents lblEvaluacion As System.Windows.Forms.Label
    Friend WithEvents dgvPreguntas As System.Windows.Forms.DataGridView
    Friend WithEvents colArea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPregunta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRespuesta As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colObservacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
