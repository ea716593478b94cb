<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaTresSalas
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnConsultar = New System.Windows.Forms.Button
        Me.dtFecha = New System.Windows.Forms.DateTimePicker
        Me.cbTurnos = New System.Windows.Forms.ComboBox
        Me.cbSalas = New System.Windows.Forms.ComboBox
        Me.lblFecha = New System.Windows.Forms.Label
        Me.lblTurno = New System.Windows.Forms.Label
        Me.lblSala = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblDescSalaSiguiente = New System.Windows.Forms.Label
        Me.lblDescSalaSolicitada = New System.Windows.Forms.Label
        Me.lblDescSalaAnterior = New System.Windows.Forms.Label
        Me.dgvSalaSiguiente = New System.Windows.Forms.DataGridView
        Me.sCURPNino2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreMenor2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dFechaNacimiento2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescripcion2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescSalaSig2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtTotalSalSig = New System.Windows.Forms.Label
        Me.txtEgresanSalSig = New System.Windows.Forms.Label
        Me.txtContinuanSalSig = New System.Windows.Forms.Label
        Me.txtIngresanSalSig = New System.Windows.Forms.Label
        Me.lblTotalSalSig = New System.Windows.Forms.Label
        Me.lblEgresanSalSig = New System.Windows.Forms.Label
        Me.lblContinuanSalSig = New System.Windows.Forms.Label
        Me.lblIngresanSalSig = New System.Windows.Forms.Label
        Me.dgvSalaSolicitada = New System.Windows.Forms.DataGridView
        Me.sCURPNino1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreMenor1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dFechaNacimiento1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescripcion1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescSalaSig1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtTotalSalSol = New System.Windows.Forms.Label
        Me.txtEgresanSalSol = New System.Windows.Forms.Label
        Me.txtContinuanSalSol = New System.Windows.Forms.Label
        Me.txtIngresanSalSol = New System.Windows.Forms.Label
        Me.lblTotalSalSol = New System.Windows.Forms.Label
        Me.lblEgresanSalSol = New System.Windows.Forms.Label
        Me.lblContinuanSalSol = New System.Windows.Forms.Label
        Me.lblIngresanSalSol = New System.Windows.Forms.Label
        Me.dgvSalaAnterior = New System.Windows.Forms.DataGridView
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreMenor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dFechaNacimiento = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescSalaSig = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtTotalSalAnt = New System.Windows.Forms.Label
        Me.txtEgresanSalAnt = New System.Windows.Forms.Label
        Me.txtContinuanSalAnt = New System.Windows.Forms.Label
        Me.txtIngresanSalAnt = New System.Windows.Forms.Label
        Me.lblTotalSalAnt = New System.Windows.Forms.Label
        Me.lblEgresanSalAnt = New System.Windows.Forms.Label
        Me.lblContinuanSalAnt = New System.Windows.Forms.Label
        Me.lblIngresanSalAnt = New System.Windows.Forms.Label
        Me.lblSalaSiguiente = New System.Windows.Forms.Label
        Me.lblSalaSolicitada = New System.Windows.Forms.Label
        Me.lblSalaAnterior = New System.Windows.Forms.Label
        Me.btnSalir = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvSalaSiguiente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvSalaSolicitada, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvSalaAnterior, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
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
        'dtFecha
        '
        Me.dtFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFecha.Location = New System.Drawing.Point(400, 7)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(88, 20)
        Me.dtFecha.TabIndex = 5
        '
        'cbTurnos
        '
        Me.cbTurnos.FormattingEnabled = True
        Me.cbTurnos.Location = New System.Drawing.Point(230, 7)
        Me.cbTurnos.Name = "cbTurnos"
        Me.cbTurnos.Size = New System.Drawing.Size(112, 21)
        Me.cbTurnos.TabIndex = 3
        '
        'cbSalas
        '
        Me.cbSalas.FormattingEnabled = True
        Me.cbSalas.Location = New System.Drawing.Point(44, 7)
        Me.cbSalas.Name = "cbSalas"
        Me.cbSalas.Size = New System.Drawing.Size(136, 21)
        Me.cbSalas.TabIndex = 1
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
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.Location = New System.Drawing.Point(184, 9)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Size = New System.Drawing.Size(41, 13)
        Me.lblTurno.TabIndex = 2
        Me.lblTurno.Text = "Turno :"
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDescSalaSiguiente)
        Me.GroupBox1.Controls.Add(Me.lblDescSalaSolicitada)
        Me.GroupBox1.Controls.Add(Me.lblDescSalaAnterior)
        Me.GroupBox1.Controls.Add(Me.dgvSalaSiguiente)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.dgvSalaSolicitada)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.dgvSalaAnterior)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lblSalaSiguiente)
        Me.GroupBox1.Controls.Add(Me.lblSalaSolicitada)
        Me.GroupBox1.Controls.Add(Me.lblSalaAnterior)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(635, 618)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Proyecciones"
        '
        'lblDescSalaSiguiente
        '
        Me.lblDescSalaSiguiente.AutoSize = True
        Me.lblDescSalaSiguiente.Location = New System.Drawing.Point(91, 435)
        Me.lblDescSalaSiguiente.Name = "lblDescSalaSiguiente"
        Me.lblDescSalaSiguiente.Size = New System.Drawing.Size(0, 13)
        Me.lblDescSalaSiguiente.TabIndex = 9
        '
        'lblDescSalaSolicitada
        '
        Me.lblDescSalaSolicitada.AutoSize = True
        Me.lblDescSalaSolicitada.Location = New System.Drawing.Point(97, 239)
        Me.lblDescSalaSolicitada.Name = "lblDescSalaSolicitada"
        Me.lblDescSalaSolicitada.Size = New System.Drawing.Size(0, 13)
        Me.lblDescSalaSolicitada.TabIndex = 5
        '
        'lblDescSalaAnterior
        '
        Me.lblDescSalaAnterior.AutoSize = True
        Me.lblDescSalaAnterior.Location = New System.Drawing.Point(91, 38)
        Me.lblDescSalaAnterior.Name = "lblDescSalaAnterior"
        Me.lblDescSalaAnterior.Size = New System.Drawing.Size(0, 13)
        Me.lblDescSalaAnterior.TabIndex = 1
        '
        'dgvSalaSiguiente
        '
        Me.dgvSalaSiguiente.AllowUserToAddRows = False
        Me.dgvSalaSiguiente.AllowUserToDeleteRows = False
        Me.dgvSalaSiguiente.AllowUserToOrderColumns = True
        Me.dgvSalaSiguiente.AllowUserToResizeRows = False
        Me.dgvSalaSiguiente.AutoGenerateColumns = False
        Me.dgvSalaSiguiente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSalaSiguiente.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino2, Me.sNombreMenor2, Me.dFechaNacimiento2, Me.sDescripcion2, Me.sDescSalaSig2})
        Me.dgvSalaSiguiente.Location = New System.Drawing.Point(8, 461)
        Me.dgvSalaSiguiente.Name = "dgvSalaSiguiente"
        Me.dgvSalaSiguiente.ReadOnly = True
        Me.dgvSalaSiguiente.Size = New System.Drawing.Size(613, 147)
        Me.dgvSalaSiguiente.TabIndex = 11
        '
        'sCURPNino2
        '
        Me.sCURPNino2.HeaderText = "CurpNino"
        Me.sCURPNino2.Name = "sCURPNino2"
        Me.sCURPNino2.ReadOnly = True
        Me.sCURPNino2.Width = 125
        '
        'sNombreMenor2
        '
        Me.sNombreMenor2.HeaderText = "NombreNino"
        Me.sNombreMenor2.Name = "sNombreMenor2"
        Me.sNombreMenor2.ReadOnly = True
        Me.sNombreMenor2.Width = 120
        '
        'dFechaNacimiento2
        '
        Me.dFechaNacimiento2.HeaderText = "FechaNacimiento"
        Me.dFechaNacimiento2.Name = "dFechaNacimiento2"
        Me.dFechaNacimiento2.ReadOnly = True
        Me.dFechaNacimiento2.Width = 90
        '
        'sDescripcion2
        '
        Me.sDescripcion2.HeaderText = "SalaPropuesta"
        Me.sDescripcion2.Name = "sDescripcion2"
        Me.sDescripcion2.ReadOnly = True
        Me.sDescripcion2.Width = 112
        '
        'sDescSalaSig2
        '
        Me.sDescSalaSig2.HeaderText = "SalaViene"
        Me.sDescSalaSig2.Name = "sDescSalaSig2"
        Me.sDescSalaSig2.ReadOnly = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtTotalSalSig)
        Me.GroupBox4.Controls.Add(Me.txtEgresanSalSig)
        Me.GroupBox4.Controls.Add(Me.txtContinuanSalSig)
        Me.GroupBox4.Controls.Add(Me.txtIngresanSalSig)
        Me.GroupBox4.Controls.Add(Me.lblTotalSalSig)
        Me.GroupBox4.Controls.Add(Me.lblEgresanSalSig)
        Me.GroupBox4.Controls.Add(Me.lblContinuanSalSig)
        Me.GroupBox4.Controls.Add(Me.lblIngresanSalSig)
        Me.GroupBox4.Location = New System.Drawing.Point(272, 423)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(328, 32)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        '
        'txtTotalSalSig
        '
        Me.txtTotalSalSig.AutoSize = True
        Me.txtTotalSalSig.Location = New System.Drawing.Point(304, 14)
        Me.txtTotalSalSig.Name = "txtTotalSalSig"
        Me.txtTotalSalSig.Size = New System.Drawing.Size(13, 13)
        Me.txtTotalSalSig.TabIndex = 7
        Me.txtTotalSalSig.Text = "0"
        '
        'txtEgresanSalSig
        '
        Me.txtEgresanSalSig.AutoSize = True
        Me.txtEgresanSalSig.Location = New System.Drawing.Point(240, 14)
        Me.txtEgresanSalSig.Name = "txtEgresanSalSig"
        Me.txtEgresanSalSig.Size = New System.Drawing.Size(13, 13)
        Me.txtEgresanSalSig.TabIndex = 5
        Me.txtEgresanSalSig.Text = "0"
        '
        'txtContinuanSalSig
        '
        Me.txtContinuanSalSig.AutoSize = True
        Me.txtContinuanSalSig.Location = New System.Drawing.Point(152, 14)
        Me.txtContinuanSalSig.Name = "txtContinuanSalSig"
        Me.txtContinuanSalSig.Size = New System.Drawing.Size(13, 13)
        Me.txtContinuanSalSig.TabIndex = 3
        Me.txtContinuanSalSig.Text = "0"
        '
        'txtIngresanSalSig
        '
        Me.txtIngresanSalSig.AutoSize = True
        Me.txtIngresanSalSig.Location = New System.Drawing.Point(64, 14)
        Me.txtIngresanSalSig.Name = "txtIngresanSalSig"
        Me.txtIngresanSalSig.Size = New System.Drawing.Size(13, 13)
        Me.txtIngresanSalSig.TabIndex = 1
        Me.txtIngresanSalSig.Text = "0"
        '
        'lblTotalSalSig
        '
        Me.lblTotalSalSig.AutoSize = True
        Me.lblTotalSalSig.Location = New System.Drawing.Point(264, 14)
        Me.lblTotalSalSig.Name = "lblTotalSalSig"
        Me.lblTotalSalSig.Size = New System.Drawing.Size(37, 13)
        Me.lblTotalSalSig.TabIndex = 6
        Me.lblTotalSalSig.Text = "Total :"
        '
        'lblEgresanSalSig
        '
        Me.lblEgresanSalSig.AutoSize = True
        Me.lblEgresanSalSig.Location = New System.Drawing.Point(176, 14)
        Me.lblEgresanSalSig.Name = "lblEgresanSalSig"
        Me.lblEgresanSalSig.Size = New System.Drawing.Size(52, 13)
        Me.lblEgresanSalSig.TabIndex = 4
        Me.lblEgresanSalSig.Text = "Egresan :"
        '
        'lblContinuanSalSig
        '
        Me.lblContinuanSalSig.AutoSize = True
        Me.lblContinuanSalSig.Location = New System.Drawing.Point(88, 14)
        Me.lblContinuanSalSig.Name = "lblContinuanSalSig"
        Me.lblContinuanSalSig.Size = New System.Drawing.Size(61, 13)
        Me.lblContinuanSalSig.TabIndex = 2
        Me.lblContinuanSalSig.Text = "Continuan :"
        '
        'lblIngresanSalSig
        '
        Me.lblIngresanSalSig.AutoSize = True
        Me.lblIngresanSalSig.Location = New System.Drawing.Point(8, 14)
        Me.lblIngresanSalSig.Name = "lblIngresanSalSig"
        Me.lblIngresanSalSig.Size = New System.Drawing.Size(54, 13)
        Me.lblIngresanSalSig.TabIndex = 0
        Me.lblIngresanSalSig.Text = "Ingresan :"
        '
        'dgvSalaSolicitada
        '
        Me.dgvSalaSolicitada.AllowUserToAddRows = False
        Me.dgvSalaSolicitada.AllowUserToDeleteRows = False
        Me.dgvSalaSolicitada.AllowUserToOrderColumns = True
        Me.dgvSalaSolicitada.AllowUserToResizeRows = False
        Me.dgvSalaSolicitada.AutoGenerateColumns = False
        Me.dgvSalaSolicitada.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSalaSolicitada.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino1, Me.sNombreMenor1, Me.dFechaNacimiento1, Me.sDescripcion1, Me.sDescSalaSig1})
        Me.dgvSalaSolicitada.Location = New System.Drawing.Point(8, 263)
        Me.dgvSalaSolicitada.Name = "dgvSalaSolicitada"
        Me.dgvSalaSolicitada.ReadOnly = True
        Me.dgvSalaSolicitada.Size = New System.Drawing.Size(613, 147)
        Me.dgvSalaSolicitada.TabIndex = 7
        '
        'sCURPNino1
        '
        Me.sCURPNino1.HeaderText = "Curp Niño"
        Me.sCURPNino1.Name = "sCURPNino1"
        Me.sCURPNino1.ReadOnly = True
        Me.sCURPNino1.Width = 125
        '
        'sNombreMenor1
        '
        Me.sNombreMenor1.HeaderText = "Nombre Niño"
        Me.sNombreMenor1.Name = "sNombreMenor1"
        Me.sNombreMenor1.ReadOnly = True
        Me.sNombreMenor1.Width = 120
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
        Me.sDescripcion1.Width = 112
        '
        'sDescSalaSig1
        '
        Me.sDescSalaSig1.HeaderText = "Sala Viene"
        Me.sDescSalaSig1.Name = "sDescSalaSig1"
        Me.sDescSalaSig1.ReadOnly = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtTotalSalSol)
        Me.GroupBox3.Controls.Add(Me.txtEgresanSalSol)
        Me.GroupBox3.Controls.Add(Me.txtContinuanSalSol)
        Me.GroupBox3.Controls.Add(Me.txtIngresanSalSol)
        Me.GroupBox3.Controls.Add(Me.lblTotalSalSol)
        Me.GroupBox3.Controls.Add(Me.lblEgresanSalSol)
        Me.GroupBox3.Controls.Add(Me.lblContinuanSalSol)
        Me.GroupBox3.Controls.Add(Me.lblIngresanSalSol)
        Me.GroupBox3.Location = New System.Drawing.Point(272, 225)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(328, 32)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'txtTotalSalSol
        '
        Me.txtTotalSalSol.AutoSize = True
        Me.txtTotalSalSol.Location = New System.Drawing.Point(304, 14)
        Me.txtTotalSalSol.Name = "txtTotalSalSol"
        Me.txtTotalSalSol.Size = New System.Drawing.Size(13, 13)
        Me.txtTotalSalSol.TabIndex = 7
        Me.txtTotalSalSol.Text = "0"
        '
        'txtEgresanSalSol
        '
        Me.txtEgresanSalSol.AutoSize = True
        Me.txtEgresanSalSol.Location = New System.Drawing.Point(240, 14)
        Me.txtEgresanSalSol.Name = "txtEgresanSalSol"
        Me.txtEgresanSalSol.Size = New System.Drawing.Size(13, 13)
        Me.txtEgresanSalSol.TabIndex = 5
        Me.txtEgresanSalSol.Text = "0"
        '
        'txtContinuanSalSol
        '
        Me.txtContinuanSalSol.AutoSize = True
        Me.txtContinuanSalSol.Location = New System.Drawing.Point(152, 14)
        Me.txtContinuanSalSol.Name = "txtContinuanSalSol"
        Me.txtContinuanSalSol.Size = New System.Drawing.Size(13, 13)
        Me.txtContinuanSalSol.TabIndex = 3
        Me.txtContinuanSalSol.Text = "0"
        '
        'txtIngresanSalSol
        '
        Me.txtIngresanSalSol.AutoSize = True
        Me.txtIngresanSalSol.Location = New System.Drawing.Point(64, 14)
        Me.txtIngresanSalSol.Name = "txtIngresanSalSol"
        Me.txtIngresanSalSol.Size = New System.Drawing.Size(13, 13)
        Me.txtIngresanSalSol.TabIndex = 1
        Me.txtIngresanSalSol.Text = "0"
        '
        'lblTotalSalSol
        '
        Me.lblTotalSalSol.AutoSize = True
        Me.lblTotalSalSol.Location = New System.Drawing.Point(264, 14)
        Me.lblTotalSalSol.Name = "lblTotalSalSol"
        Me.lblTotalSalSol.Size = New System.Drawing.Size(37, 13)
        Me.lblTotalSalSol.TabIndex = 6
        Me.lblTotalSalSol.Text = "Total :"
        '
        'lblEgresanSalSol
        '
        Me.lblEgresanSalSol.AutoSize = True
        Me.lblEgresanSalSol.Location = New System.Drawing.Point(176, 14)
        Me.lblEgresanSalSol.Name = "lblEgresanSalSol"
        Me.lblEgresanSalSol.Size = New System.Drawing.Size(52, 13)
        Me.lblEgresanSalSol.TabIndex = 4
        Me.lblEgresanSalSol.Text = "Egresan :"
        '
        'lblContinuanSalSol
        '
        Me.lblContinuanSalSol.AutoSize = True
        Me.lblContinuanSalSol.Location = New System.Drawing.Point(88, 14)
        Me.lblContinuanSalSol.Name = "lblContinuanSalSol"
        Me.lblContinuanSalSol.Size = New System.Drawing.Size(61, 13)
        Me.lblContinuanSalSol.TabIndex = 2
        Me.lblContinuanSalSol.Text = "Continuan :"
        '
        'lblIngresanSalSol
        '
        Me.lblIngresanSalSol.AutoSize = True
        Me.lblIngresanSalSol.Location = New System.Drawing.Point(8, 14)
        Me.lblIngresanSalSol.Name = "lblIngresanSalSol"
        Me.lblIngresanSalSol.Size = New System.Drawing.Size(54, 13)
        Me.lblIngresanSalSol.TabIndex = 0
        Me.lblIngresanSalSol.Text = "Ingresan :"
        '
        'dgvSalaAnterior
        '
        Me.dgvSalaAnterior.AllowUserToAddRows = False
        Me.dgvSalaAnterior.AllowUserToDeleteRows = False
        Me.dgvSalaAnterior.AllowUserToOrderColumns = True
        Me.dgvSalaAnterior.AllowUserToResizeRows = False
        Me.dgvSalaAnterior.AutoGenerateColumns = False
        Me.dgvSalaAnterior.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSalaAnterior.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino, Me.sNombreMenor, Me.dFechaNacimiento, Me.sDescripcion, Me.sDescSalaSig})
        Me.dgvSalaAnterior.Location = New System.Drawing.Point(8, 63)
        Me.dgvSalaAnterior.Name = "dgvSalaAnterior"
        Me.dgvSalaAnterior.ReadOnly = True
        Me.dgvSalaAnterior.Size = New System.Drawing.Size(613, 147)
        Me.dgvSalaAnterior.TabIndex = 3
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "Curp Niño"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 125
        '
        'sNombreMenor
        '
        Me.sNombreMenor.HeaderText = "Nombre Niño"
        Me.sNombreMenor.Name = "sNombreMenor"
        Me.sNombreMenor.ReadOnly = True
        Me.sNombreMenor.Width = 120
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
        Me.sDescripcion.Width = 112
        '
        'sDescSalaSig
        '
        Me.sDescSalaSig.HeaderText = "Sala Viene"
        Me.sDescSalaSig.Name = "sDescSalaSig"
        Me.sDescSalaSig.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtTotalSalAnt)
        Me.GroupBox2.Controls.Add(Me.txtEgresanSalAnt)
        Me.GroupBox2.Controls.Add(Me.txtContinuanSalAnt)
        Me.GroupBox2.Controls.Add(Me.txtIngresanSalAnt)
        Me.GroupBox2.Controls.Add(Me.lblTotalSalAnt)
        Me.GroupBox2.Controls.Add(Me.lblEgresanSalAnt)
        Me.GroupBox2.Controls.Add(Me.lblContinuanSalAnt)
        Me.GroupBox2.Controls.Add(Me.lblIngresanSalAnt)
        Me.GroupBox2.Location = New System.Drawing.Point(272, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(328, 32)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'txtTotalSalAnt
        '
        Me.txtTotalSalAnt.AutoSize = True
        Me.txtTotalSalAnt.Location = New System.Drawing.Point(304, 14)
        Me.txtTotalSalAnt.Name = "txtTotalSalAnt"
        Me.txtTotalSalAnt.Size = New System.Drawing.Size(13, 13)
        Me.txtTotalSalAnt.TabIndex = 7
        Me.txtTotalSalAnt.Text = "0"
        '
        'txtEgresanSalAnt
        '
        Me.txtEgresanSalAnt.AutoSize = True
        Me.txtEgresanSalAnt.Location = New System.Drawing.Point(240, 14)
        Me.txtEgresanSalAnt.Name = "txtEgresanSalAnt"
        Me.txtEgresanSalAnt.Size = New System.Drawing.Size(13, 13)
        Me.txtEgresanSalAnt.TabIndex = 5
        Me.txtEgresanSalAnt.Text = "0"
        '
        'txtContinuanSalAnt
        '
        Me.txtContinuanSalAnt.AutoSize = True
        Me.txtContinuanSalAnt.Location = New System.Drawing.Point(152, 14)
        Me.txtContinuanSalAnt.Name = "txtContinuanSalAnt"
        Me.txtContinuanSalAnt.Size = New System.Drawing.Size(13, 13)
        Me.txtContinuanSalAnt.TabIndex = 3
        Me.txtContinuanSalAnt.Text = "0"
        '
        'txtIngresanSalAnt
        '
        Me.txtIngresanSalAnt.AutoSize = True
        Me.txtIngresanSalAnt.Location = New System.Drawing.Point(64, 14)
        Me.txtIngresanSalAnt.Name = "txtIngresanSalAnt"
        Me.txtIngresanSalAnt.Size = New System.Drawing.Size(13, 13)
        Me.txtIngresanSalAnt.TabIndex = 1
        Me.txtIngresanSalAnt.Text = "0"
        '
        'lblTotalSalAnt
        '
        Me.lblTotalSalAnt.AutoSize = True
        Me.lblTotalSalAnt.Location = New System.Drawing.Point(264, 14)
        Me.lblTotalSalAnt.Name = "lblTotalSalAnt"
        Me.lblTotalSalAnt.Size = New System.Drawing.Size(37, 13)
        Me.lblTotalSalAnt.TabIndex = 6
        Me.lblTotalSalAnt.Text = "Total :"
        '
        'lblEgresanSalAnt
        '
        Me.lblEgresanSalAnt.AutoSize = True
        Me.lblEgresanSalAnt.Location = New System.Drawing.Point(176, 14)
        Me.lblEgresanSalAnt.Name = "lblEgresanSalAnt"
        Me.lblEgresanSalAnt.Size = New System.Drawing.Size(52, 13)
        Me.lblEgresanSalAnt.TabIndex = 4
        Me.lblEgresanSalAnt.Text = "Egresan :"
        '
        'lblContinuanSalAnt
        '
        Me.lblContinuanSalAnt.AutoSize = True
        Me.lblContinuanSalAnt.Location = New System.Drawing.Point(88, 14)
        Me.lblContinuanSalAnt.Name = "lblContinuanSalAnt"
        Me.lblContinuanSalAnt.Size = New System.Drawing.Size(61, 13)
        Me.lblContinuanSalAnt.TabIndex = 2
        Me.lblContinuanSalAnt.Text = "Continuan :"
        '
        'lblIngresanSalAnt
        '
        Me.lblIngresanSalAnt.AutoSize = True
        Me.lblIngresanSalAnt.Location = New System.Drawing.Point(8, 14)
        Me.lblIngresanSalAnt.Name = "lblIngresanSalAnt"
        Me.lblIngresanSalAnt.Size = New System.Drawing.Size(54, 13)
        Me.lblIngresanSalAnt.TabIndex = 0
        Me.lblIngresanSalAnt.Text = "Ingresan :"
        '
        'lblSalaSiguiente
        '
        Me.lblSalaSiguiente.AutoSize = True
        Me.lblSalaSiguiente.Location = New System.Drawing.Point(4, 435)
        Me.lblSalaSiguiente.Name = "lblSalaSiguiente"
        Me.lblSalaSiguiente.Size = New System.Drawing.Size(81, 13)
        Me.lblSalaSiguiente.TabIndex = 8
        Me.lblSalaSiguiente.Text = "Sala Siguiente :"
        '
        'lblSalaSolicitada
        '
        Me.lblSalaSolicitada.AutoSize = True
        Me.lblSalaSolicitada.Location = New System.Drawing.Point(8, 239)
        Me.lblSalaSolicitada.Name = "lblSalaSolicitada"
        Me.lblSalaSolicitada.Size = New System.Drawing.Size(83, 13)
        Me.lblSalaSolicitada.TabIndex = 4
        Me.lblSalaSolicitada.Text = "Sala Solicitada :"
        '
        'lblSalaAnterior
        '
        Me.lblSalaAnterior.AutoSize = True
        Me.lblSalaAnterior.Location = New System.Drawing.Point(8, 38)
        Me.lblSalaAnterior.Name = "lblSalaAnterior"
        Me.lblSalaAnterior.Size = New System.Drawing.Size(73, 13)
        Me.lblSalaAnterior.TabIndex = 0
        Me.lblSalaAnterior.Text = "Sala Anterior :"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(563, 657)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(80, 24)
        Me.btnSalir.TabIndex = 8
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmConsultaTresSalas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(655, 689)
        Me.Controls.Add(Me.btnSalir)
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
        Me.Name = "frmConsultaTresSalas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta de tres Salas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvSalaSiguiente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgvSalaSolicitada, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvSalaAnterior, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents dtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbTurnos As System.Windows.Forms.ComboBox
    Friend WithEvents cbSalas As System.Windows.Forms.ComboBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents lblTurno As System.Windows.Forms.Label
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSalaAnterior As System.Windows.Forms.Label
    Friend WithEvents lblSalaSolicitada As System.Windows.Forms.Label
    Friend WithEvents lblSalaSiguiente As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIngresanSalAnt As System.Windows.Forms.Label
    Friend WithEvents lblContinuanSalAnt As System.Windows.Forms.Label
    Friend WithEvents lblEgresanSalAnt As System.Windows.Forms.Label
    Friend WithEvents lblTotalSalAnt As System.Windows.Forms.Label
    Friend WithEvents dgvSalaAnterior As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIngresanSalAnt As System.Windows.Forms.Label
    Friend WithEvents txtContinuanSalAnt As System.Windows.Forms.Label
    Friend WithEvents txtEgresanSalAnt As System.Windows.Forms.Label
    Friend WithEvents txtTotalSalAnt As System.Windows.Forms.Label
    Friend WithEvents lblIngresanSalSol As System.Windows.Forms.Label
    Friend WithEvents lblContinuanSalSol As System.Windows.Forms.Label
    Friend WithEvents lblEgresanSalSol As System.Windows.Forms.Label
    Friend WithEvents lblTotalSalSol As System.Windows.Forms.Label
    Friend WithEvents txtIngresanSalSol As System.Windows.Forms.Label
    Friend WithEvents txtContinuanSalSol As System.Windows.Forms.Label
    Friend WithEvents txtEgresanSalSol As System.Windows.Forms.Label
    Friend WithEvents txtTotalSalSol As System.Windows.Forms.Label
    Friend WithEvents dgvSalaSolicitada As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIngresanSalSig As System.Windows.Forms.Label
    Friend WithEvents lblContinuanSalSig As System.Windows.Forms.Label
    Friend WithEvents lblEgresanSalSig As System.Windows.Forms.Label
    Friend WithEvents lblTotalSalSig As System.Windows.Forms.Label
    Friend WithEvents txtIngresanSalSig As System.Windows.Forms.Label
    Friend WithEvents txtContinuanSalSig As System.Windows.Forms.Label
    Friend WithEvents txtEgresanSalSig As System.Windows.Forms.Label
    Friend WithEvents txtTotalSalSig As System.Windows.Forms.Label
    Friend WithEvents dgvSalaSiguiente As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents lblDescSalaAnterior As System.Windows.Forms.Label
    Friend WithEvents lblDescSalaSolicitada As System.Windows.Forms.Label
    Friend WithEvents lblDescSalaSiguiente As System.Windows.Forms.Label
    Friend WithEvents sCURPNino1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreMenor1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaNacimiento1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcion1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSalaSig1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreMenor2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaNacimiento2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcion2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSalaSig2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreMenor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaNacimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSalaSig As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
