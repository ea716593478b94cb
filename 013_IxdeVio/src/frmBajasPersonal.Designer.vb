<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBajasPersonal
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gbbajasPersonal = New System.Windows.Forms.GroupBox()
        Me.dgvBajasPersonal = New System.Windows.Forms.DataGridView()
        Me.dFechaAlta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaBaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombreCompleto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescCategoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCurp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbBusqueda = New System.Windows.Forms.GroupBox()
        Me.dtAnio = New System.Windows.Forms.DateTimePicker()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.lblAnio = New System.Windows.Forms.Label()
        Me.lblMes = New System.Windows.Forms.Label()
        Me.btnImprime = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbbajasPersonal.SuspendLayout()
        CType(Me.dgvBajasPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBusqueda.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbbajasPersonal
        '
        Me.gbbajasPersonal.Controls.Add(Me.dgvBajasPersonal)
        Me.gbbajasPersonal.Location = New System.Drawing.Point(9, 60)
        Me.gbbajasPersonal.Name = "gbbajasPersonal"
        Me.gbbajasPersonal.Size = New System.Drawing.Size(544, 248)
        Me.gbbajasPersonal.TabIndex = 1
        Me.gbbajasPersonal.TabStop = False
        Me.gbbajasPersonal.Text = "Bajas de Personal"
        '
        'dgvBajasPersonal
        '
        Me.dgvBajasPersonal.AllowUserToAddRows = False
        Me.dgvBajasPersonal.AllowUserToDeleteRows = False
        Me.dgvBajasPersonal.AllowUserToOrderColumns = True
        Me.dgvBajasPersonal.AllowUserToResizeRows = False
        Me.dgvBajasPersonal.AutoGenerateColumns = False
        Me.dgvBajasPersonal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBajasPersonal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dFechaAlta, Me.dFechaBaja, Me.sNombreCompleto, Me.sDescCategoria, Me.sDescSala, Me.sCurp})
        Me.dgvBajasPersonal.Location = New System.Drawing.Point(16, 16)
        Me.dgvBajasPersonal.Name = "dgvBajasPersonal"
        Me.dgvBajasPersonal.ReadOnly = True
        Me.dgvBajasPersonal.Size = New System.Drawing.Size(512, 224)
        Me.dgvBajasPersonal.TabIndex = 0
        '
        'dFechaAlta
        '
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.dFechaAlta.DefaultCellStyle = DataGridViewCellStyle1
        Me.dFechaAlta.HeaderText = "Fecha Ingreso"
        Me.dFechaAlta.Name = "dFechaAlta"
        Me.dFechaAlta.ReadOnly = True
        '
        'dFechaBaja
        '
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.dFechaBaja.DefaultCellStyle = DataGridViewCellStyle2
        Me.dFechaBaja.HeaderText = "Fecha Baja"
        Me.dFechaBaja.Name = "dFechaBaja"
        Me.dFechaBaja.ReadOnly = True
        Me.dFechaBaja.Width = 90
        '
        'sNombreCompleto
        '
        Me.sNombreCompleto.HeaderText = "Nombre"
        Me.sNombreCompleto.Name = "sNombreCompleto"
        Me.sNombreCompleto.ReadOnly = True
        Me.sNombreCompleto.Width = 160
        '
        'sDescCategoria
        '
        Me.sDescCategoria.HeaderText = "Puesto"
        Me.sDescCategoria.Name = "sDescCategoria"
        Me.sDescCategoria.ReadOnly = True
        Me.sDescCategoria.Width = 130
        '
        'sDescSala
        '
        Me.sDescSala.HeaderText = "Sala Atención"
        Me.sDescSala.Name = "sDescSala"
        Me.sDescSala.ReadOnly = True
        Me.sDescSala.Width = 140
        '
        'sCurp
        '
        Me.sCurp.HeaderText = "CURP"
        Me.sCurp.Name = "sCurp"
        Me.sCurp.ReadOnly = True
        Me.sCurp.Width = 140
        '
        'gbBusqueda
        '
        Me.gbBusqueda.Controls.Add(Me.dtAnio)
        Me.gbBusqueda.Controls.Add(Me.dtMes)
        Me.gbBusqueda.Controls.Add(Me.btnConsultar)
        Me.gbBusqueda.Controls.Add(Me.lblAnio)
        Me.gbBusqueda.Controls.Add(Me.lblMes)
        Me.gbBusqueda.Location = New System.Drawing.Point(9, 4)
        Me.gbBusqueda.Name = "gbBusqueda"
        Me.gbBusqueda.Size = New System.Drawing.Size(541, 48)
        Me.gbBusqueda.TabIndex = 0
        Me.gbBusqueda.TabStop = False
        Me.gbBusqueda.Text = "Reporte"
        '
        'dtAnio
        '
        Me.dtAnio.CustomFormat = "yyyy"
        Me.dtAnio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtAnio.Location = New System.Drawing.Point(194, 21)
        Me.dtAnio.Name = "dtAnio"
        Me.dtAnio.ShowUpDown = True
        Me.dtAnio.Size = New System.Drawing.Size(59, 20)
        Me.dtAnio.TabIndex = 3
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMM"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(46, 20)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(81, 20)
        Me.dtMes.TabIndex = 1
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(456, 16)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(72, 24)
        Me.btnConsultar.TabIndex = 4
        Me.btnConsultar.Text = "&Consultar"
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'lblAnio
        '
        Me.lblAnio.AutoSize = True
        Me.lblAnio.Location = New System.Drawing.Point(155, 21)
        Me.lblAnio.Name = "lblAnio"
        Me.lblAnio.Size = New System.Drawing.Size(32, 13)
        Me.lblAnio.TabIndex = 2
        Me.lblAnio.Text = "Año :"
        '
        'lblMes
        '
        Me.lblMes.AutoSize = True
        Me.lblMes.Location = New System.Drawing.Point(6, 21)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(33, 13)
        Me.lblMes.TabIndex = 0
        Me.lblMes.Text = "Mes :"
        '
        'btnImprime
        '
        Me.btnImprime.Enabled = False
        Me.btnImprime.Location = New System.Drawing.Point(356, 319)
        Me.btnImprime.Name = "btnImprime"
        Me.btnImprime.Size = New System.Drawing.Size(88, 23)
        Me.btnImprime.TabIndex = 2
        Me.btnImprime.Text = "&Vista Previa"
        Me.btnImprime.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(462, 319)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmBajasPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(562, 351)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnImprime)
        Me.Controls.Add(Me.gbbajasPersonal)
        Me.Controls.Add(Me.gbBusqueda)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBajasPersonal"
        Me.ShowInTaskbar = False
        Me.Text = "Reporte de Bajas de Personal"
        Me.gbbajasPersonal.ResumeLayout(False)
        CType(Me.dgvBajasPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBusqueda.ResumeLayout(False)
        Me.gbBusqueda.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbbajasPersonal As System.Windows.Forms.GroupBox
    Friend WithEvents gbBusqueda As System.Windows.Forms.GroupBox
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents lblAnio As System.Windows.Forms.Label
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnImprime As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents dtAnio As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvBajasPersonal As System.Windows.Forms.DataGridView
    Friend WithEvents dFechaAlta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaBaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreCompleto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescCategoria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCurp As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
