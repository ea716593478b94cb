<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPesoTalla
    Inherits AbstractForm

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
        Me.lblCurp = New System.Windows.Forms.Label()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblNombreNino = New System.Windows.Forms.Label()
        Me.dgvPesoTalla = New System.Windows.Forms.DataGridView()
        Me.dFechaMedicion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nPeso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nTalla = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sObservaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnDictamen = New System.Windows.Forms.Button()
        Me.btnTablasOMS = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgvPesoTalla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCurp
        '
        Me.lblCurp.AutoSize = True
        Me.lblCurp.Location = New System.Drawing.Point(12, 15)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(40, 13)
        Me.lblCurp.TabIndex = 0
        Me.lblCurp.Text = "CURP :"
        '
        'txtCurp
        '
        Me.txtCurp.Location = New System.Drawing.Point(70, 12)
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.ReadOnly = True
        Me.txtCurp.Size = New System.Drawing.Size(160, 20)
        Me.txtCurp.TabIndex = 1
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(240, 10)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(75, 23)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(12, 42)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 3
        Me.lblNombre.Text = "Nombre :"
        '
        'lblNombreNino
        '
        Me.lblNombreNino.Location = New System.Drawing.Point(70, 42)
        Me.lblNombreNino.Name = "lblNombreNino"
        Me.lblNombreNino.Size = New System.Drawing.Size(400, 13)
        Me.lblNombreNino.TabIndex = 4
        '
        'dgvPesoTalla
        '
        Me.dgvPesoTalla.AllowUserToAddRows = False
        Me.dgvPesoTalla.AllowUserToDeleteRows = False
        Me.dgvPesoTalla.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dFechaMedicion, Me.nPeso, Me.nTalla, Me.sObservaciones})
        Me.dgvPesoTalla.Location = New System.Drawing.Point(12, 66)
        Me.dgvPesoTalla.MultiSelect = False
        Me.dgvPesoTalla.Name = "dgvPesoTalla"
        Me.dgvPesoTalla.ReadOnly = True
        Me.dgvPesoTalla.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPesoTalla.Size = New System.Drawing.Size(660, 260)
        Me.dgvPesoTalla.TabIndex = 5
        '
        'dFechaMedicion
        '
        Me.dFechaMedicion.DataPropertyName = "dFechaMedicion"
        Me.dFechaMedicion.HeaderText = "Fecha de medición"
        Me.dFechaMedicion.Name = "dFechaMedicion"
        Me.dFechaMedicion.ReadOnly = True
        Me.dFechaMedicion.Width = 170
        '
        'nPeso
        '
        Me.nPeso.DataPropertyName = "nPeso"
        Me.nPeso.HeaderText = "Peso (kg)"
        Me.nPeso.Name = "nPeso"
        Me.nPeso.ReadOnly = True
        '
        'nTalla
        '
        Me.nTalla.DataPropertyName = "nTalla"
        Me.nTalla.HeaderText = "Talla (cm)"
        Me.nTalla.Name = "nTalla"
        Me.nTalla.ReadOnly = True
        '
        'sObservaciones
        '
        Me.sObservaciones.DataPropertyName = "sObservaciones"
        Me.sObservaciones.HeaderText = "Observaciones"
        Me.sObservaciones.Name = "sObservaciones"
        Me.sObservaciones.ReadOnly = True
        Me.sObservaciones.Width = 250
        '
        'btnDictamen
        '
        Me.btnDictamen.Location = New System.Drawing.Point(12, 336)
        Me.btnDictamen.Name = "btnDictamen"
        Me.btnDictamen.Size = New System.Drawing.Size(110, 23)
        Me.btnDictamen.TabIndex = 6
        Me.btnDictamen.Text = "&Dictamen Médico"
        Me.btnDictamen.UseVisualStyleBackColor = True
        '
        'btnTablasOMS
        '
        Me.btnTablasOMS.Location = New System.Drawing.Point(132, 336)
        Me.btnTablasOMS.Name = "btnTablasOMS"
        Me.btnTablasOMS.Size = New System.Drawing.Size(110, 23)
        Me.btnTablasOMS.TabIndex = 7
        Me.btnTablasOMS.Text = "&Tablas OMS"
        Me.btnTablasOMS.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(597, 336)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 8
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmPesoTalla
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 371)
        Me.Controls.Add(Me.lblCurp)
        Me.Controls.Add(Me.txtCurp)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.lblNombreNino)
        Me.Controls.Add(Me.dgvPesoTalla)
        Me.Controls.Add(Me.btnDictamen)
        Me.Controls.Add(Me.btnTablasOMS)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "frmPesoTalla"
        Me.Text = "Peso y Talla"
        CType(Me.dgvPesoTalla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents dgvPesoTalla As System.Windows.Forms.DataGridView
    Friend WithEvents dFechaMedicion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nPeso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nTalla As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sObservaciones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnDictamen As System.Windows.Forms.Button
    Friend WithEvents btnTablasOMS As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
