<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVacunacion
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
        Me.dgvCartilla = New System.Windows.Forms.DataGridView()
        Me.sDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescDosis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaProg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaAplic = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sObservaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnReprogramar = New System.Windows.Forms.Button()
        Me.btnVacunaAdicional = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgvCartilla, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'dgvCartilla
        '
        Me.dgvCartilla.AllowUserToAddRows = False
        Me.dgvCartilla.AllowUserToDeleteRows = False
        Me.dgvCartilla.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sDescripcion, Me.sDescDosis, Me.dFechaProg, Me.dFechaAplic, Me.sObservaciones})
        Me.dgvCartilla.Location = New System.Drawing.Point(12, 66)
        Me.dgvCartilla.MultiSelect = False
        Me.dgvCartilla.Name = "dgvCartilla"
        Me.dgvCartilla.ReadOnly = True
        Me.dgvCartilla.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCartilla.Size = New System.Drawing.Size(660, 260)
        Me.dgvCartilla.TabIndex = 5
        '
        'sDescripcion
        '
        Me.sDescripcion.DataPropertyName = "sDescripcion"
        Me.sDescripcion.HeaderText = "Vacuna"
        Me.sDescripcion.Name = "sDescripcion"
        Me.sDescripcion.ReadOnly = True
        Me.sDescripcion.Width = 170
        '
        'sDescDosis
        '
        Me.sDescDosis.DataPropertyName = "sDescDosis"
        Me.sDescDosis.HeaderText = "Dosis"
        Me.sDescDosis.Name = "sDescDosis"
        Me.sDescDosis.ReadOnly = True
        '
        'dFechaProg
        '
        Me.dFechaProg.DataPropertyName = "dFechaProg"
        Me.dFechaProg.HeaderText = "Fecha programada"
        Me.dFechaProg.Name = "dFechaProg"
        Me.dFechaProg.ReadOnly = True
        '
        'dFechaAplic
        '
        Me.dFechaAplic.DataPropertyName = "dFechaAplic"
        Me.dFechaAplic.HeaderText = "Fecha de aplicación"
        Me.dFechaAplic.Name = "dFechaAplic"
        Me.dFechaAplic.ReadOnly = True
        '
        'sObservaciones
        '
        Me.sObservaciones.DataPropertyName = "sObservaciones"
        Me.sObservaciones.HeaderText = "Observaciones"
        Me.sObservaciones.Name = "sObservaciones"
        Me.sObservaciones.ReadOnly = True
        Me.sObservaciones.Width = 140
        '
        'btnReprogramar
        '
        Me.btnReprogramar.Location = New System.Drawing.Point(12, 336)
        Me.btnReprogramar.Name = "btnReprogramar"
        Me.btnReprogramar.Size = New System.Drawing.Size(110, 23)
        Me.btnReprogramar.TabIndex = 6
        Me.btnReprogramar.Text = "&Reprogramar"
        Me.btnReprogramar.UseVisualStyleBackColor = True
        '
        'btnVacunaAdicional
        '
        Me.btnVacunaAdicional.Location = New System.Drawing.Point(132, 336)
        Me.btnVacunaAdicional.Name = "btnVacunaAdicional"
        Me.btnVacunaAdicional.Size = New System.Drawing.Size(110, 23)
        Me.btnVacunaAdicional.TabIndex = 7
        Me.btnVacunaAdicional.Text = "Dosis &Adicional"
        Me.btnVacunaAdicional.UseVisualStyleBackColor = True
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
        'frmVacunacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 371)
        Me.Controls.Add(Me.lblCurp)
        Me.Controls.Add(Me.txtCurp)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.lblNombreNino)
        Me.Controls.Add(Me.dgvCartilla)
        Me.Controls.Add(Me.btnReprogramar)
        Me.Controls.Add(Me.btnVacunaAdicional)
        Me.Controls.Add(Me.btnSalir)
        Me.Name = "frmVacunacion"
        Me.Text = "Cartilla de Vacunación"
        CType(Me.dgvCartilla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents dgvCartilla As System.Windows.Forms.DataGridView
    Friend WithEvents sDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescDosis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaProg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaAplic As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sObservaciones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnReprogramar As System.Windows.Forms.Button
    Friend WithEvents btnVacunaAdicional As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
