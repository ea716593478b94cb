<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaSala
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
        Me.lblSala = New System.Windows.Forms.Label()
        Me.lblTurno = New System.Windows.Forms.Label()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.cbSalas = New System.Windows.Forms.ComboBox()
        Me.cbTurnos = New System.Windows.Forms.ComboBox()
        Me.dtFecha = New System.Windows.Forms.DateTimePicker()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgvNiniosProyectados = New System.Windows.Forms.DataGridView()
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombreMenor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaNacimiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionSalaViene = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionTurno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvNinosEgresados = New System.Windows.Forms.DataGridView()
        Me.sCURPNino1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombreMenor1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaNacimiento1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcion1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionSalaViene1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionTurno1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtTotal = New System.Windows.Forms.Label()
        Me.txtEgresan = New System.Windows.Forms.Label()
        Me.txtIngresan = New System.Windows.Forms.Label()
        Me.txtContinuan = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblEgresan = New System.Windows.Forms.Label()
        Me.lblContinuan = New System.Windows.Forms.Label()
        Me.lblIngresan = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvNiniosProyectados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvNinosEgresados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(8, 9)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Size = New System.Drawing.Size(34, 13)
        Me.lblSala.TabIndex = 0
        Me.lblSala.Text = "Sala :"
        '
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.Location = New System.Drawing.Point(184, 9)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Size = New System.Drawing.Size(41, 13)
        Me.lblTurno.TabIndex = 2
        Me.lblTurno.Text = "Turno :"
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(355, 9)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(43, 13)
        Me.lblFecha.TabIndex = 4
        Me.lblFecha.Text = "Fecha :"
        '
        'cbSalas
        '
        Me.cbSalas.FormattingEnabled = True
        Me.cbSalas.Location = New System.Drawing.Point(44, 7)
        Me.cbSalas.Name = "cbSalas"
        Me.cbSalas.Size = New System.Drawing.Size(136, 21)
        Me.cbSalas.TabIndex = 1
        '
        'cbTurnos
        '
        Me.cbTurnos.FormattingEnabled = True
        Me.cbTurnos.Location = New System.Drawing.Point(230, 7)
        Me.cbTurnos.Name = "cbTurnos"
        Me.cbTurnos.Size = New System.Drawing.Size(112, 21)
        Me.cbTurnos.TabIndex = 3
        '
        'dtFecha
        '
        Me.dtFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFecha.Location = New System.Drawing.Point(400, 7)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(88, 20)
        Me.dtFecha.TabIndex = 5
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(496, 8)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(112, 23)
        Me.btnConsultar.TabIndex = 6
        Me.btnConsultar.Text = "Hacer &Proyección"
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvNiniosProyectados)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(618, 144)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Proyección de la Sala"
        '
        'dgvNiniosProyectados
        '
        Me.dgvNiniosProyectados.AllowUserToAddRows = False
        Me.dgvNiniosProyectados.AllowUserToDeleteRows = False
        Me.dgvNiniosProyectados.AllowUserToOrderColumns = True
        Me.dgvNiniosProyectados.AllowUserToResizeRows = False
        Me.dgvNiniosProyectados.AutoGenerateColumns = False
        Me.dgvNiniosProyectados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNiniosProyectados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino, Me.sNombreMenor, Me.dFechaNacimiento, Me.sDescripcion, Me.sDescripcionSalaViene, Me.sDescripcionTurno})
        Me.dgvNiniosProyectados.Location = New System.Drawing.Point(8, 16)
        Me.dgvNiniosProyectados.Name = "dgvNiniosProyectados"
        Me.dgvNiniosProyectados.ReadOnly = True
        Me.dgvNiniosProyectados.Size = New System.Drawing.Size(603, 120)
        Me.dgvNiniosProyectados.TabIndex = 0
        Me.dgvNiniosProyectados.AutoGenerateColumns = False
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "Curp Niño"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 90
        '
        'sNombreMenor
        '
        Me.sNombreMenor.HeaderText = "Nombre Niño"
        Me.sNombreMenor.Name = "sNombreMenor"
        Me.sNombreMenor.ReadOnly = True
        Me.sNombreMenor.Width = 90
        '
        'dFechaNacimiento
        '
        Me.dFechaNacimiento.HeaderText = "Fecha Nacimiento"
        Me.dFechaNacimiento.Name = "dFechaNacimiento"
        Me.dFechaNacimiento.ReadOnly = True
        Me.dFechaNacimiento.Width = 90
        '
        'sDescripcion
        '
        Me.sDescripcion.HeaderText = "Sala Propuesta"
        Me.sDescripcion.Name = "sDescripcion"
        Me.sDescripcion.ReadOnly = True
        Me.sDescripcion.Width = 90
        '
        'sDescripcionSalaViene
        '
        Me.sDescripcionSalaViene.HeaderText = "Sala Viene"
        Me.sDescripcionSalaViene.Name = "sDescripcionSalaViene"
        Me.sDescripcionSalaViene.ReadOnly = True
        Me.sDescripcionSalaViene.Width = 90
        '
        'sDescripcionTurno
        '
        Me.sDescripcionTurno.HeaderText = "Turno Nuevo"
        Me.sDescripcionTurno.Name = "sDescripcionTurno"
        Me.sDescripcionTurno.ReadOnly = True
        Me.sDescripcionTurno.Width = 90
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvNinosEgresados)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 176)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(618, 120)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Niños que Egresan de la Sala"
        '
        'dgvNinosEgresados
        '
        Me.dgvNinosEgresados.AllowUserToAddRows = False
        Me.dgvNinosEgresados.AllowUserToDeleteRows = False
        Me.dgvNinosEgresados.AllowUserToOrderColumns = True
        Me.dgvNinosEgresados.AllowUserToResizeRows = False
        Me.dgvNinosEgresados.AutoGenerateColumns = False
        Me.dgvNinosEgresados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNinosEgresados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino1, Me.sNombreMenor1, Me.dFechaNacimiento1, Me.sDescripcion1, Me.sDescripcionSalaViene1, Me.sDescripcionTurno1})
        Me.dgvNinosEgresados.Location = New System.Drawing.Point(8, 16)
        Me.dgvNinosEgresados.Name = "dgvNinosEgresados"
        Me.dgvNinosEgresados.ReadOnly = True
        Me.dgvNinosEgresados.Size = New System.Drawing.Size(603, 96)
        Me.dgvNinosEgresados.TabIndex = 0
        Me.dgvNinosEgresados.DataSource = Nothing
        '
        'sCURPNino1
        '
        Me.sCURPNino1.HeaderText = "Curp Niño"
        Me.sCURPNino1.Name = "sCURPNino1"
        Me.sCURPNino1.ReadOnly = True
        Me.sCURPNino1.Width = 90
        '
        'sNombreMenor1
        '
        Me.sNombreMenor1.HeaderText = "Nombre Niño"
        Me.sNombreMenor1.Name = "sNombreMenor1"
        Me.sNombreMenor1.ReadOnly = True
        Me.sNombreMenor1.Width = 90
        '
        'dFechaNacimiento1
        '
        Me.dFechaNacimiento1.HeaderText = "Fecha Nacimiento"
        Me.dFechaNacimiento1.Name = "dFechaNacimiento1"
        Me.dFechaNacimiento1.ReadOnly = True
        Me.dFechaNacimiento1.Width = 90
        '
        'sDescripcion1
        '
        Me.sDescripcion1.HeaderText = "Sala Propuesta"
        Me.sDescripcion1.Name = "sDescripcion1"
        Me.sDescripcion1.ReadOnly = True
        Me.sDescripcion1.Width = 90
        '
        'sDescripcionSalaViene1
        '
        Me.sDescripcionSalaViene1.HeaderText = "Sala Viene"
        Me.sDescripcionSalaViene1.Name = "sDescripcionSalaViene1"
        Me.sDescripcionSalaViene1.ReadOnly = True
        Me.sDescripcionSalaViene1.Width = 90
        '
        'sDescripcionTurno1
        '
        Me.sDescripcionTurno1.HeaderText = "Turno Nuevo"
        Me.sDescripcionTurno1.Name = "sDescripcionTurno1"
        Me.sDescripcionTurno1.ReadOnly = True
        Me.sDescripcionTurno1.Width = 90
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtTotal)
        Me.GroupBox3.Controls.Add(Me.txtEgresan)
        Me.GroupBox3.Controls.Add(Me.txtIngresan)
        Me.GroupBox3.Controls.Add(Me.txtContinuan)
        Me.GroupBox3.Controls.Add(Me.lblTotal)
        Me.GroupBox3.Controls.Add(Me.lblEgresan)
        Me.GroupBox3.Controls.Add(Me.lblContinuan)
        Me.GroupBox3.Controls.Add(Me.lblIngresan)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 296)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(352, 40)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        '
        'txtTotal
        '
        Me.txtTotal.AutoSize = True
        Me.txtTotal.Location = New System.Drawing.Point(328, 14)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(13, 13)
        Me.txtTotal.TabIndex = 7
        Me.txtTotal.Text = "0"
        '
        'txtEgresan
        '
        Me.txtEgresan.AutoSize = True
        Me.txtEgresan.Location = New System.Drawing.Point(256, 14)
        Me.txtEgresan.Name = "txtEgresan"
        Me.txtEgresan.Size = New System.Drawing.Size(13, 13)
        Me.txtEgresan.TabIndex = 5
        Me.txtEgresan.Text = "0"
        '
        'txtIngresan
        '
        Me.txtIngresan.AutoSize = True
        Me.txtIngresan.Location = New System.Drawing.Point(64, 14)
        Me.txtIngresan.Name = "txtIngresan"
        Me.txtIngresan.Size = New System.Drawing.Size(13, 13)
        Me.txtIngresan.TabIndex = 1
        Me.txtIngresan.Text = "0"
        '
        'txtContinuan
        '
        Me.txtContinuan.AutoSize = True
        Me.txtContinuan.Location = New System.Drawing.Point(160, 14)
        Me.txtContinuan.Name = "txtContinuan"
        Me.txtContinuan.Size = New System.Drawing.Size(13, 13)
        Me.txtContinuan.TabIndex = 3
        Me.txtContinuan.Text = "0"
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Location = New System.Drawing.Point(288, 14)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(37, 13)
        Me.lblTotal.TabIndex = 6
        Me.lblTotal.Text = "Total :"
        '
        'lblEgresan
        '
        Me.lblEgresan.AutoSize = True
        Me.lblEgresan.Location = New System.Drawing.Point(192, 14)
        Me.lblEgresan.Name = "lblEgresan"
        Me.lblEgresan.Size = New System.Drawing.Size(52, 13)
        Me.lblEgresan.TabIndex = 4
        Me.lblEgresan.Text = "Egresan :"
        '
        'lblContinuan
        '
        Me.lblContinuan.AutoSize = True
        Me.lblContinuan.Location = New System.Drawing.Point(96, 14)
        Me.lblContinuan.Name = "lblContinuan"
        Me.lblContinuan.Size = New System.Drawing.Size(61, 13)
        Me.lblContinuan.TabIndex = 2
        Me.lblContinuan.Text = "Continuan :"
        '
        'lblIngresan
        '
        Me.lblIngresan.AutoSize = True
        Me.lblIngresan.Location = New System.Drawing.Point(8, 14)
        Me.lblIngresan.Name = "lblIngresan"
        Me.lblIngresan.Size = New System.Drawing.Size(54, 13)
        Me.lblIngresan.TabIndex = 0
        Me.lblIngresan.Text = "Ingresan :"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(546, 312)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(80, 24)
        Me.btnSalir.TabIndex = 10
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmConsultaSala
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(631, 344)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnConsultar)
        Me.Controls.Add(Me.dtFecha)
        Me.Controls.Add(Me.cbTurnos)
        Me.Controls.Add(Me.cbSalas)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.lblTurno)
        Me.Controls.Add(Me.lblSala)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultaSala"
        Me.ShowInTaskbar = False
        Me.Text = "Consulta de una Sala"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvNiniosProyectados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvNinosEgresados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSala As Label
    Friend WithEvents lblTurno As Label
    Friend WithEvents lblFecha As Label
    Friend WithEvents cbSalas As ComboBox
    Friend WithEvents cbTurnos As ComboBox
    Friend WithEvents dtFecha As DateTimePicker
    Friend WithEvents btnConsultar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvNiniosProyectados As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents dgvNinosEgresados As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lblIngresan As Label
    Friend WithEvents lblContinuan As Label
    Friend WithEvents lblEgresan As Label
    Friend WithEvents lblTotal As Label
    Friend WithEvents txtContinuan As Label
    Friend WithEvents txtIngresan As Label
    Friend WithEvents txtEgresan As Label
    Friend WithEvents txtTotal As Label
    Friend WithEvents btnSalir As Button
    Friend WithEvents sCURPNino As DataGridViewTextBoxColumn
    Friend WithEvents sNombreMenor As DataGridViewTextBoxColumn
    Friend WithEvents dFechaNacimiento As DataGridViewTextBoxColumn
    Friend WithEvents sDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionSalaViene As DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionTurno As DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino1 As DataGridViewTextBoxColumn
    Friend WithEvents sNombreMenor1 As DataGridViewTextBoxColumn
    Friend WithEvents dFechaNacimiento1 As DataGridViewTextBoxColumn
    Friend WithEvents sDescripcion1 As DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionSalaViene1 As DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionTurno1 As DataGridViewTextBoxColumn
End Class
