<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambioSalaArea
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
        Me.lblETSala = New System.Windows.Forms.Label()
        Me.lblETTurno = New System.Windows.Forms.Label()
        Me.cbxSalas = New System.Windows.Forms.ComboBox()
        Me.cbxTurnos = New System.Windows.Forms.ComboBox()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.lblETMes = New System.Windows.Forms.Label()
        Me.dgvNinos = New System.Windows.Forms.DataGridView()
        Me.gbxFiltros = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpMesAño = New System.Windows.Forms.DateTimePicker()
        Me.lblETNinos = New System.Windows.Forms.Label()
        Me.tbxNinos = New System.Windows.Forms.TextBox()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.CURP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaNacimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AsalaPropuesta = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Integracion = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TurnoAIngresar = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.CveNumeroSalaMesSiguiente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CveNumeroSalaActual = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumeroRegistrosEnSalaActual = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvNinos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFiltros.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblETSala
        '
        Me.lblETSala.AutoSize = True
        Me.lblETSala.Location = New System.Drawing.Point(15, 22)
        Me.lblETSala.Name = "lblETSala"
        Me.lblETSala.Size = New System.Drawing.Size(28, 13)
        Me.lblETSala.TabIndex = 0
        Me.lblETSala.Text = "Sala"
        '
        'lblETTurno
        '
        Me.lblETTurno.AutoSize = True
        Me.lblETTurno.Location = New System.Drawing.Point(229, 22)
        Me.lblETTurno.Name = "lblETTurno"
        Me.lblETTurno.Size = New System.Drawing.Size(35, 13)
        Me.lblETTurno.TabIndex = 1
        Me.lblETTurno.Text = "Turno"
        '
        'cbxSalas
        '
        Me.cbxSalas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSalas.FormattingEnabled = True
        Me.cbxSalas.Location = New System.Drawing.Point(64, 19)
        Me.cbxSalas.Name = "cbxSalas"
        Me.cbxSalas.Size = New System.Drawing.Size(135, 21)
        Me.cbxSalas.TabIndex = 2
        '
        'cbxTurnos
        '
        Me.cbxTurnos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTurnos.FormattingEnabled = True
        Me.cbxTurnos.Location = New System.Drawing.Point(286, 19)
        Me.cbxTurnos.Name = "cbxTurnos"
        Me.cbxTurnos.Size = New System.Drawing.Size(135, 21)
        Me.cbxTurnos.TabIndex = 3
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(476, 17)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(75, 23)
        Me.btnConsultar.TabIndex = 4
        Me.btnConsultar.Text = "Consultar"
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'lblETMes
        '
        Me.lblETMes.AutoSize = True
        Me.lblETMes.Location = New System.Drawing.Point(15, 57)
        Me.lblETMes.Name = "lblETMes"
        Me.lblETMes.Size = New System.Drawing.Size(27, 13)
        Me.lblETMes.TabIndex = 6
        Me.lblETMes.Text = "Mes"
        '
        'dgvNinos
        '
        Me.dgvNinos.AllowUserToAddRows = False
        Me.dgvNinos.AllowUserToDeleteRows = False
        Me.dgvNinos.AllowUserToResizeRows = False
        Me.dgvNinos.BackgroundColor = System.Drawing.Color.White
        Me.dgvNinos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNinos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CURP, Me.Nombre, Me.FechaNacimiento, Me.Sala, Me.AsalaPropuesta, Me.Integracion, Me.TurnoAIngresar, Me.CveNumeroSalaMesSiguiente, Me.CveNumeroSalaActual, Me.NumeroRegistrosEnSalaActual})
        Me.dgvNinos.Location = New System.Drawing.Point(12, 119)
        Me.dgvNinos.MultiSelect = False
        Me.dgvNinos.Name = "dgvNinos"
        Me.dgvNinos.Size = New System.Drawing.Size(846, 287)
        Me.dgvNinos.TabIndex = 7
        '
        'gbxFiltros
        '
        Me.gbxFiltros.Controls.Add(Me.Label1)
        Me.gbxFiltros.Controls.Add(Me.dtpMesAño)
        Me.gbxFiltros.Controls.Add(Me.cbxTurnos)
        Me.gbxFiltros.Controls.Add(Me.lblETSala)
        Me.gbxFiltros.Controls.Add(Me.lblETMes)
        Me.gbxFiltros.Controls.Add(Me.lblETTurno)
        Me.gbxFiltros.Controls.Add(Me.cbxSalas)
        Me.gbxFiltros.Controls.Add(Me.btnConsultar)
        Me.gbxFiltros.Location = New System.Drawing.Point(12, 12)
        Me.gbxFiltros.Name = "gbxFiltros"
        Me.gbxFiltros.Size = New System.Drawing.Size(846, 90)
        Me.gbxFiltros.TabIndex = 8
        Me.gbxFiltros.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(320, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(405, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Para realizar los Cambios de Sala / Integraciones, deberá presionar el botón Guar" & _
    "dar"
        '
        'dtpMesAño
        '
        Me.dtpMesAño.CustomFormat = "MMMM/ yyyy"
        Me.dtpMesAño.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMesAño.Location = New System.Drawing.Point(64, 51)
        Me.dtpMesAño.MinDate = New Date(2004, 1, 1, 0, 0, 0, 0)
        Me.dtpMesAño.Name = "dtpMesAño"
        Me.dtpMesAño.ShowUpDown = True
        Me.dtpMesAño.Size = New System.Drawing.Size(135, 20)
        Me.dtpMesAño.TabIndex = 7
        '
        'lblETNinos
        '
        Me.lblETNinos.AutoSize = True
        Me.lblETNinos.Location = New System.Drawing.Point(9, 434)
        Me.lblETNinos.Name = "lblETNinos"
        Me.lblETNinos.Size = New System.Drawing.Size(34, 13)
        Me.lblETNinos.TabIndex = 9
        Me.lblETNinos.Text = "Niños"
        '
        'tbxNinos
        '
        Me.tbxNinos.Enabled = False
        Me.tbxNinos.Location = New System.Drawing.Point(49, 431)
        Me.tbxNinos.Name = "tbxNinos"
        Me.tbxNinos.Size = New System.Drawing.Size(51, 20)
        Me.tbxNinos.TabIndex = 10
        '
        'lblMensaje
        '
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.Location = New System.Drawing.Point(130, 428)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(519, 23)
        Me.lblMensaje.TabIndex = 11
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(669, 429)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 12
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(771, 429)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 13
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'CURP
        '
        Me.CURP.HeaderText = "CURP"
        Me.CURP.Name = "CURP"
        Me.CURP.Width = 140
        '
        'Nombre
        '
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.Width = 200
        '
        'FechaNacimiento
        '
        Me.FechaNacimiento.HeaderText = "Fecha de Nacimiento"
        Me.FechaNacimiento.Name = "FechaNacimiento"
        Me.FechaNacimiento.Width = 90
        '
        'Sala
        '
        Me.Sala.HeaderText = "Sala"
        Me.Sala.Name = "Sala"
        Me.Sala.Width = 80
        '
        'AsalaPropuesta
        '
        Me.AsalaPropuesta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AsalaPropuesta.HeaderText = "Sala Propuesta"
        Me.AsalaPropuesta.Name = "AsalaPropuesta"
        Me.AsalaPropuesta.Width = 110
        '
        'Integracion
        '
        Me.Integracion.HeaderText = "Integración"
        Me.Integracion.Name = "Integracion"
        Me.Integracion.Width = 65
        '
        'TurnoAIngresar
        '
        Me.TurnoAIngresar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TurnoAIngresar.HeaderText = "Turno a Ingresar"
        Me.TurnoAIngresar.Name = "TurnoAIngresar"
        Me.TurnoAIngresar.Width = 110
        '
        'CveNumeroSalaMesSiguiente
        '
        Me.CveNumeroSalaMesSiguiente.HeaderText = "CveNumeroSalaMesSiguiente"
        Me.CveNumeroSalaMesSiguiente.Name = "CveNumeroSalaMesSiguiente"
        Me.CveNumeroSalaMesSiguiente.Visible = False
        '
        'CveNumeroSalaActual
        '
        Me.CveNumeroSalaActual.HeaderText = "CveNumeroSalaActual"
        Me.CveNumeroSalaActual.Name = "CveNumeroSalaActual"
        Me.CveNumeroSalaActual.Visible = False
        '
        'NumeroRegistrosEnSalaActual
        '
        Me.NumeroRegistrosEnSalaActual.HeaderText = "NumeroRegistrosEnSalaActual"
        Me.NumeroRegistrosEnSalaActual.Name = "NumeroRegistrosEnSalaActual"
        Me.NumeroRegistrosEnSalaActual.Visible = False
        '
        'frmCambioSalaArea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(884, 469)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.tbxNinos)
        Me.Controls.Add(Me.lblETNinos)
        Me.Controls.Add(Me.gbxFiltros)
        Me.Controls.Add(Me.dgvNinos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCambioSalaArea"
        Me.ShowIcon = False
        Me.Text = "Cambio de Sala / Area"
        CType(Me.dgvNinos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFiltros.ResumeLayout(False)
        Me.gbxFiltros.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblETSala As System.Windows.Forms.Label
    Friend WithEvents lblETTurno As System.Windows.Forms.Label
    Friend WithEvents cbxSalas As System.Windows.Forms.ComboBox
    Friend WithEvents cbxTurnos As System.Windows.Forms.ComboBox
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents lblETMes As System.Windows.Forms.Label
    Friend WithEvents dgvNinos As System.Windows.Forms.DataGridView
    Friend WithEvents gbxFiltros As System.Windows.Forms.GroupBox
    Friend WithEvents dtpMesAño As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblETNinos As System.Windows.Forms.Label
    Friend WithEvents tbxNinos As System.Windows.Forms.TextBox
    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CURP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaNacimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AsalaPropuesta As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Integracion As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TurnoAIngresar As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CveNumeroSalaMesSiguiente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CveNumeroSalaActual As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroRegistrosEnSalaActual As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
