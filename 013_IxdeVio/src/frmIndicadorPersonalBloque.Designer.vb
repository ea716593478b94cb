<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndicadorPersonalBloque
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
        Me.gbFiltro = New System.Windows.Forms.GroupBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.dtFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblSala = New System.Windows.Forms.Label()
        Me.cbSala = New System.Windows.Forms.ComboBox()
        Me.lblTurno = New System.Windows.Forms.Label()
        Me.cbTurno = New System.Windows.Forms.ComboBox()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.dgvIndicadores = New System.Windows.Forms.DataGridView()
        Me.colNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCURP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHoraEntrada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHoraSalida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbFiltro.SuspendLayout()
        CType(Me.dgvIndicadores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbFiltro
        '
        Me.gbFiltro.Controls.Add(Me.lblFecha)
        Me.gbFiltro.Controls.Add(Me.dtFecha)
        Me.gbFiltro.Controls.Add(Me.lblSala)
        Me.gbFiltro.Controls.Add(Me.cbSala)
        Me.gbFiltro.Controls.Add(Me.lblTurno)
        Me.gbFiltro.Controls.Add(Me.cbTurno)
        Me.gbFiltro.Controls.Add(Me.btnConsultar)
        Me.gbFiltro.Location = New System.Drawing.Point(12, 12)
        Me.gbFiltro.Name = "gbFiltro"
        Me.gbFiltro.Size = New System.Drawing.Size(620, 80)
        Me.gbFiltro.TabStop = False
        Me.gbFiltro.Text = "Búsqueda"
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(10, 22)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Text = "Fecha:"
        '
        'dtFecha
        '
        Me.dtFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFecha.Location = New System.Drawing.Point(10, 42)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(100, 20)
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(125, 22)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Text = "Sala:"
        '
        'cbSala
        '
        Me.cbSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSala.Location = New System.Drawing.Point(125, 42)
        Me.cbSala.Name = "cbSala"
        Me.cbSala.Size = New System.Drawing.Size(200, 21)
        '
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.Location = New System.Drawing.Point(340, 22)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Text = "Turno:"
        '
        'cbTurno
        '
        Me.cbTurno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTurno.Location = New System.Drawing.Point(340, 42)
        Me.cbTurno.Name = "cbTurno"
        Me.cbTurno.Size = New System.Drawing.Size(150, 21)
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(510, 40)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(95, 25)
        Me.btnConsultar.Text = "&Consultar"
        '
        'dgvIndicadores
        '
        Me.dgvIndicadores.AllowUserToAddRows = False
        Me.dgvIndicadores.AllowUserToDeleteRows = False
        Me.dgvIndicadores.AutoGenerateColumns = False
        Me.dgvIndicadores.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNombre, Me.colCURP, Me.colHoraEntrada, Me.colHoraSalida})
        Me.dgvIndicadores.Location = New System.Drawing.Point(12, 100)
        Me.dgvIndicadores.Name = "dgvIndicadores"
        Me.dgvIndicadores.Size = New System.Drawing.Size(620, 300)
        '
        'colNombre
        '
        Me.colNombre.DataPropertyName = "sNombreCompleto"
        Me.colNombre.HeaderText = "Nombre"
        Me.colNombre.Name = "colNombre"
        Me.colNombre.ReadOnly = True
        Me.colNombre.Width = 250
        '
        'colCURP
        '
        Me.colCURP.DataPropertyName = "sCurp"
        Me.colCURP.HeaderText = "CURP"
        Me.colCURP.Name = "colCURP"
        Me.colCURP.ReadOnly = True
        Me.colCURP.Width = 150
        '
        'colHoraEntrada
        '
        Me.colHoraEntrada.DataPropertyName = "sHoraEntrada"
        Me.colHoraEntrada.HeaderText = "Entrada"
        Me.colHoraEntrada.Name = "colHoraEntrada"
        Me.colHoraEntrada.Width = 80
        '
        'colHoraSalida
        '
        Me.colHoraSalida.DataPropertyName = "sHoraSalida"
        Me.colHoraSalida.HeaderText = "Salida"
        Me.colHoraSalida.Name = "colHoraSalida"
        Me.colHoraSalida.Width = 80
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(450, 410)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(85, 25)
        Me.btnGuardar.Text = "&Guardar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(547, 410)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(85, 25)
        Me.btnSalir.Text = "&Salir"
        '
        'frmIndicadorPersonalBloque
        '
        Me.ClientSize = New System.Drawing.Size(644, 447)
        Me.Controls.Add(Me.gbFiltro)
        Me.Controls.Add(Me.dgvIndicadores)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "frmIndicadorPersonalBloque"
        Me.Text = "Registro de Indicadores de Personal en Bloque"
        Me.gbFiltro.ResumeLayout(False)
        Me.gbFiltro.PerformLayout()
        CType(Me.dgvIndicadores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbFiltro As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents dtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents cbSala As System.Windows.Forms.ComboBox
    Friend WithEvents lblTurno As System.Windows.Forms.Label
    Friend WithEvents cbTurno As System.Windows.Forms.ComboBox
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents dgvIndicadores As System.Windows.Forms.DataGridView
    Friend WithEvents colNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCURP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHoraEntrada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHoraSalida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
