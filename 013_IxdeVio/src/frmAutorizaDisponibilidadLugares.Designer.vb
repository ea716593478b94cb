<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutorizaDisponibilidadLugares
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
        Me.dgvDisponibilidadSalas = New System.Windows.Forms.DataGridView()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.cCveNumeroSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iCapacidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iInscritos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iCambiosMas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iCambiosMenos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iIntegracionesMas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iIntegracionesMenos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iBecadosSEP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iSolTramite = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iDispSugerida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iDispAutorizada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvDisponibilidadSalas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvDisponibilidadSalas
        '
        Me.dgvDisponibilidadSalas.AllowUserToAddRows = False
        Me.dgvDisponibilidadSalas.AllowUserToDeleteRows = False
        Me.dgvDisponibilidadSalas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDisponibilidadSalas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cCveNumeroSala, Me.sDescripcion, Me.iCapacidad, Me.iInscritos, Me.iCambiosMas, Me.iCambiosMenos, Me.iIntegracionesMas, Me.iIntegracionesMenos, Me.iBecadosSEP, Me.iSolTramite, Me.iDispSugerida, Me.iDispAutorizada})
        Me.dgvDisponibilidadSalas.Location = New System.Drawing.Point(2, 1)
        Me.dgvDisponibilidadSalas.Name = "dgvDisponibilidadSalas"
        Me.dgvDisponibilidadSalas.Size = New System.Drawing.Size(1050, 227)
        Me.dgvDisponibilidadSalas.TabIndex = 12
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(868, 234)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 11
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        Me.btnSalir.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(970, 234)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 10
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'cCveNumeroSala
        '
        Me.cCveNumeroSala.HeaderText = "cCveNumeroSala"
        Me.cCveNumeroSala.Name = "cCveNumeroSala"
        Me.cCveNumeroSala.ReadOnly = True
        Me.cCveNumeroSala.Visible = False
        '
        'sDescripcion
        '
        Me.sDescripcion.HeaderText = "Sala"
        Me.sDescripcion.Name = "sDescripcion"
        Me.sDescripcion.ReadOnly = True
        Me.sDescripcion.Width = 110
        '
        'iCapacidad
        '
        Me.iCapacidad.HeaderText = "Cap. Instalada"
        Me.iCapacidad.Name = "iCapacidad"
        Me.iCapacidad.ReadOnly = True
        Me.iCapacidad.Width = 85
        '
        'iInscritos
        '
        Me.iInscritos.HeaderText = "Inscritos"
        Me.iInscritos.Name = "iInscritos"
        Me.iInscritos.ReadOnly = True
        Me.iInscritos.Width = 70
        '
        'iCambiosMas
        '
        Me.iCambiosMas.HeaderText = "Cambios +"
        Me.iCambiosMas.Name = "iCambiosMas"
        Me.iCambiosMas.ReadOnly = True
        Me.iCambiosMas.Width = 90
        '
        'iCambiosMenos
        '
        Me.iCambiosMenos.HeaderText = "Cambios -"
        Me.iCambiosMenos.Name = "iCambiosMenos"
        Me.iCambiosMenos.ReadOnly = True
        Me.iCambiosMenos.Width = 80
        '
        'iIntegracionesMas
        '
        Me.iIntegracionesMas.HeaderText = "Integraciones +"
        Me.iIntegracionesMas.Name = "iIntegracionesMas"
        '
        'iIntegracionesMenos
        '
        Me.iIntegracionesMenos.HeaderText = "Integraciones -"
        Me.iIntegracionesMenos.Name = "iIntegracionesMenos"
        '
        'iBecadosSEP
        '
        Me.iBecadosSEP.HeaderText = "Becados SEP"
        Me.iBecadosSEP.MaxInputLength = 3
        Me.iBecadosSEP.Name = "iBecadosSEP"
        Me.iBecadosSEP.Width = 85
        '
        'iSolTramite
        '
        Me.iSolTramite.HeaderText = "Sol. Trámite"
        Me.iSolTramite.Name = "iSolTramite"
        Me.iSolTramite.ReadOnly = True
        Me.iSolTramite.Width = 90
        '
        'iDispSugerida
        '
        Me.iDispSugerida.HeaderText = "Disp. Sugerida"
        Me.iDispSugerida.Name = "iDispSugerida"
        Me.iDispSugerida.ReadOnly = True
        Me.iDispSugerida.Width = 90
        '
        'iDispAutorizada
        '
        Me.iDispAutorizada.HeaderText = "Disp. Autorizada"
        Me.iDispAutorizada.MaxInputLength = 3
        Me.iDispAutorizada.Name = "iDispAutorizada"
        Me.iDispAutorizada.ReadOnly = True
        Me.iDispAutorizada.Width = 90
        '
        'frmAutorizaDisponibilidadLugares
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1054, 265)
        Me.ControlBox = False
        Me.Controls.Add(Me.dgvDisponibilidadSalas)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutorizaDisponibilidadLugares"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Autoriza Disponibilidad Lugares"
        CType(Me.dgvDisponibilidadSalas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents dgvDisponibilidadSalas As System.Windows.Forms.DataGridView
    Friend WithEvents cCveNumeroSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iCapacidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iInscritos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iCambiosMas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iCambiosMenos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iIntegracionesMas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iIntegracionesMenos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iBecadosSEP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iSolTramite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iDispSugerida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iDispAutorizada As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
