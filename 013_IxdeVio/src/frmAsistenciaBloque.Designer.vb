<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsistenciaBloque
    Inherits IxdeVio.AbstractForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSala = New System.Windows.Forms.Label
        Me.cboSala = New System.Windows.Forms.ComboBox
        Me.lblTurno = New System.Windows.Forms.Label
        Me.cboTurno = New System.Windows.Forms.ComboBox
        Me.lblFecha = New System.Windows.Forms.Label
        Me.dtFecha = New System.Windows.Forms.DateTimePicker
        Me.btnConsultar = New System.Windows.Forms.Button
        Me.dgvAsistencia = New System.Windows.Forms.DataGridView
        Me.colNombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCURP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colHoraEntrada = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colHoraSalida = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCveEntrega = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCveRecoge = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblEntrega = New System.Windows.Forms.Label
        Me.cboEntrega = New System.Windows.Forms.ComboBox
        Me.lblRecoge = New System.Windows.Forms.Label
        Me.cboRecoge = New System.Windows.Forms.ComboBox
        Me.btnGuardar = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        CType(Me.dgvAsistencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(12, 15)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Text = "Sala"
        '
        'cboSala
        '
        Me.cboSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSala.Location = New System.Drawing.Point(50, 12)
        Me.cboSala.Name = "cboSala"
        Me.cboSala.Size = New System.Drawing.Size(200, 21)
        Me.cboSala.TabIndex = 0
        '
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.Location = New System.Drawing.Point(265, 15)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Text = "Turno"
        '
        'cboTurno
        '
        Me.cboTurno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTurno.Location = New System.Drawing.Point(305, 12)
        Me.cboTurno.Name = "cboTurno"
        Me.cboTurno.Size = New System.Drawing.Size(140, 21)
        Me.cboTurno.TabIndex = 1
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(460, 15)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Text = "Fecha"
        '
        'dtFecha
        '
        Me.dtFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFecha.Location = New System.Drawing.Point(500, 12)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(100, 20)
        Me.dtFecha.TabIndex = 2
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(615, 10)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(75, 23)
        Me.btnConsultar.TabIndex = 3
        Me.btnConsultar.Text = "Consultar"
        '
        'dgvAsistencia
        '
        Me.dgvAsistencia.AllowUserToAddRows = False
        Me.dgvAsistencia.AllowUserToDeleteRows = False
        Me.dgvAsistencia.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNombre, Me.colCURP, Me.colHoraEntrada, Me.colHoraSalida, Me.colCveEntrega, Me.colCveRecoge})
        Me.dgvAsistencia.Location = New System.Drawing.Point(12, 45)
        Me.dgvAsistencia.MultiSelect = False
        Me.dgvAsistencia.Name = "dgvAsistencia"
        Me.dgvAsistencia.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvAsistencia.Size = New System.Drawing.Size(678, 300)
        Me.dgvAsistencia.TabIndex = 4
        '
        'colNombre
        '
        Me.colNombre.HeaderText = "Nombre"
        Me.colNombre.Name = "colNombre"
        Me.colNombre.ReadOnly = True
        Me.colNombre.Width = 250
        '
        'colCURP
        '
        Me.colCURP.HeaderText = "CURP"
        Me.colCURP.Name = "colCURP"
        Me.colCURP.ReadOnly = True
        Me.colCURP.Width = 160
        '
        'colHoraEntrada
        '
        Me.colHoraEntrada.HeaderText = "Hora Entrada"
        Me.colHoraEntrada.Name = "colHoraEntrada"
        Me.colHoraEntrada.Width = 100
        '
        'colHoraSalida
        '
        Me.colHoraSalida.HeaderText = "Hora Salida"
        Me.colHoraSalida.Name = "colHoraSalida"
        Me.colHoraSalida.Width = 100
        '
        'colCveEntrega
        '
        Me.colCveEntrega.HeaderText = "Cve Entrega"
        Me.colCveEntrega.Name = "colCveEntrega"
        Me.colCveEntrega.Visible = False
        '
        'colCveRecoge
        '
        Me.colCveRecoge.HeaderText = "Cve Recoge"
        Me.colCveRecoge.Name = "colCveRecoge"
        Me.colCveRecoge.Visible = False
        '
        'lblEntrega
        '
        Me.lblEntrega.AutoSize = True
        Me.lblEntrega.Location = New System.Drawing.Point(12, 358)
        Me.lblEntrega.Name = "lblEntrega"
        Me.lblEntrega.Text = "Entrega"
        '
        'cboEntrega
        '
        Me.cboEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEntrega.Location = New System.Drawing.Point(65, 355)
        Me.cboEntrega.Name = "cboEntrega"
        Me.cboEntrega.Size = New System.Drawing.Size(250, 21)
        Me.cboEntrega.TabIndex = 5
        '
        'lblRecoge
        '
        Me.lblRecoge.AutoSize = True
        Me.lblRecoge.Location = New System.Drawing.Point(330, 358)
        Me.lblRecoge.Name = "lblRecoge"
        Me.lblRecoge.Text = "Recoge"
        '
        'cboRecoge
        '
        Me.cboRecoge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecoge.Location = New System.Drawing.Point(380, 355)
        Me.cboRecoge.Name = "cboRecoge"
        Me.cboRecoge.Size = New System.Drawing.Size(250, 21)
        Me.cboRecoge.TabIndex = 6
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(534, 390)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 7
        Me.btnGuardar.Text = "Guardar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(615, 390)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 8
        Me.btnSalir.Text = "Salir"
        '
        'frmAsistenciaBloque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(704, 425)
        Me.Controls.Add(Me.lblSala)
        Me.Controls.Add(Me.cboSala)
        Me.Controls.Add(Me.lblTurno)
        Me.Controls.Add(Me.cboTurno)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.dtFecha)
        Me.Controls.Add(Me.btnConsultar)
        Me.Controls.Add(Me.dgvAsistencia)
        Me.Controls.Add(Me.lblEntrega)
        Me.Controls.Add(Me.cboEntrega)
        Me.Controls.Add(Me.lblRecoge)
        Me.Controls.Add(Me.cboRecoge)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAsistenciaBloque"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asistencia en Bloque"
        CType(Me.dgvAsistencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents cboSala As System.Windows.Forms.ComboBox
    Friend WithEvents lblTurno As System.Windows.Forms.Label
    Friend WithEvents cboTurno As System.Windows.Forms.ComboBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents dtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents dgvAsistencia As System.Windows.Forms.DataGridView
    Friend WithEvents colNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCURP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHoraEntrada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHoraSalida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCveEntrega As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCveRecoge As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblEntrega As System.Windows.Forms.Label
    Friend WithEvents cboEntrega As System.Windows.Forms.ComboBox
    Friend WithEvents lblRecoge As System.Windows.Forms.Label
    Friend WithEvents cboRecoge As System.Windows.Forms.ComboBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
