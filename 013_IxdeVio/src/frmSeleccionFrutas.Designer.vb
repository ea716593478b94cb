<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeleccionFrutas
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
        Me.dgvMinutas = New System.Windows.Forms.DataGridView()
        Me.dgvAsignaciones = New System.Windows.Forms.DataGridView()
        Me.colHorario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTipoNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFruta = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.btnGuardar = New System.Windows.Forms.Button()
        CType(Me.dgvMinutas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAsignaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvMinutas
        '
        Me.dgvMinutas.AllowUserToAddRows = False
        Me.dgvMinutas.AllowUserToDeleteRows = False
        Me.dgvMinutas.Location = New System.Drawing.Point(8, 8)
        Me.dgvMinutas.MultiSelect = False
        Me.dgvMinutas.Name = "dgvMinutas"
        Me.dgvMinutas.ReadOnly = True
        Me.dgvMinutas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMinutas.Size = New System.Drawing.Size(420, 400)
        Me.dgvMinutas.TabIndex = 0
        '
        'dgvAsignaciones
        '
        Me.dgvAsignaciones.AllowUserToAddRows = False
        Me.dgvAsignaciones.AllowUserToDeleteRows = False
        Me.dgvAsignaciones.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHorario, Me.colTipo, Me.colTipoNombre, Me.colFruta})
        Me.dgvAsignaciones.Location = New System.Drawing.Point(436, 8)
        Me.dgvAsignaciones.Name = "dgvAsignaciones"
        Me.dgvAsignaciones.Size = New System.Drawing.Size(520, 400)
        Me.dgvAsignaciones.TabIndex = 1
        '
        'colHorario
        '
        Me.colHorario.HeaderText = "Horario"
        Me.colHorario.Name = "colHorario"
        Me.colHorario.ReadOnly = True
        '
        'colTipo
        '
        Me.colTipo.HeaderText = "Tipo"
        Me.colTipo.Name = "colTipo"
        Me.colTipo.Visible = False
        '
        'colTipoNombre
        '
        Me.colTipoNombre.HeaderText = "Para"
        Me.colTipoNombre.Name = "colTipoNombre"
        Me.colTipoNombre.ReadOnly = True
        '
        'colFruta
        '
        Me.colFruta.HeaderText = "Fruta"
        Me.colFruta.Name = "colFruta"
        Me.colFruta.Width = 200
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(856, 414)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 2
        Me.btnGuardar.Text = "&Guardar"
        '
        'frmSeleccionFrutas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 446)
        Me.Controls.Add(Me.dgvMinutas)
        Me.Controls.Add(Me.dgvAsignaciones)
        Me.Controls.Add(Me.btnGuardar)
        Me.Name = "frmSeleccionFrutas"
        Me.Text = "Asignar Frutas a Agua y Platillo"
        CType(Me.dgvMinutas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAsignaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvMinutas As System.Windows.Forms.DataGridView
    Friend WithEvents dgvAsignaciones As System.Windows.Forms.DataGridView
    Friend WithEvents colHorario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTipoNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFruta As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
End Class
