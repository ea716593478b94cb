<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEliminaEvaluacion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEliminaEvaluacion))
        Me.gbCURP = New System.Windows.Forms.GroupBox()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.lblNombreNino = New System.Windows.Forms.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.dgvEliminaEvaluacion = New System.Windows.Forms.DataGridView()
        Me.sDsTipoEvaluacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionExamen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dProgarmadoDel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dProgramadoAl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaAplicacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.gbObservaciones = New System.Windows.Forms.GroupBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.gbCURP.SuspendLayout()
        CType(Me.dgvEliminaEvaluacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbObservaciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbCURP
        '
        Me.gbCURP.Controls.Add(Me.txtCurp)
        Me.gbCURP.Controls.Add(Me.btnBuscar)
        Me.gbCURP.Location = New System.Drawing.Point(12, 12)
        Me.gbCURP.Name = "gbCURP"
        Me.gbCURP.Size = New System.Drawing.Size(250, 43)
        Me.gbCURP.TabIndex = 0
        Me.gbCURP.TabStop = False
        Me.gbCURP.Text = "CURP"
        '
        'txtCurp
        '
        Me.txtCurp.BackColor = System.Drawing.Color.White
        Me.txtCurp.Location = New System.Drawing.Point(6, 14)
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.ReadOnly = True
        Me.txtCurp.Size = New System.Drawing.Size(202, 20)
        Me.txtCurp.TabIndex = 0
        '
        'btnBuscar
        '
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(214, 14)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(28, 23)
        Me.btnBuscar.TabIndex = 1
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'lblNombreNino
        '
        Me.lblNombreNino.Location = New System.Drawing.Point(287, 28)
        Me.lblNombreNino.Name = "lblNombreNino"
        Me.lblNombreNino.ReadOnly = True
        Me.lblNombreNino.Size = New System.Drawing.Size(462, 20)
        Me.lblNombreNino.TabIndex = 2
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.Location = New System.Drawing.Point(284, 12)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(54, 13)
        Me.lblNombre.TabIndex = 1
        Me.lblNombre.Text = "Nombre:"
        '
        'dgvEliminaEvaluacion
        '
        Me.dgvEliminaEvaluacion.AllowUserToResizeRows = False
        Me.dgvEliminaEvaluacion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEliminaEvaluacion.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sDsTipoEvaluacion, Me.sDescripcionExamen, Me.dProgarmadoDel, Me.dProgramadoAl, Me.dFechaAplicacion})
        Me.dgvEliminaEvaluacion.Location = New System.Drawing.Point(13, 62)
        Me.dgvEliminaEvaluacion.Name = "dgvEliminaEvaluacion"
        Me.dgvEliminaEvaluacion.ReadOnly = True
        Me.dgvEliminaEvaluacion.Size = New System.Drawing.Size(735, 198)
        Me.dgvEliminaEvaluacion.TabIndex = 3
        '
        'sDsTipoEvaluacion
        '
        Me.sDsTipoEvaluacion.HeaderText = "Tipo Evaluación"
        Me.sDsTipoEvaluacion.Name = "sDsTipoEvaluacion"
        Me.sDsTipoEvaluacion.ReadOnly = True
        Me.sDsTipoEvaluacion.Width = 180
        '
        'sDescripcionExamen
        '
        Me.sDescripcionExamen.HeaderText = "Examen"
        Me.sDescripcionExamen.Name = "sDescripcionExamen"
        Me.sDescripcionExamen.ReadOnly = True
        Me.sDescripcionExamen.Width = 120
        '
        'dProgarmadoDel
        '
        Me.dProgarmadoDel.HeaderText = "Programado Del"
        Me.dProgarmadoDel.Name = "dProgarmadoDel"
        Me.dProgarmadoDel.ReadOnly = True
        Me.dProgarmadoDel.Width = 120
        '
        'dProgramadoAl
        '
        Me.dProgramadoAl.HeaderText = "Programado Al"
        Me.dProgramadoAl.Name = "dProgramadoAl"
        Me.dProgramadoAl.ReadOnly = True
        Me.dProgramadoAl.Width = 120
        '
        'dFechaAplicacion
        '
        Me.dFechaAplicacion.HeaderText = "Fecha de Aplicación"
        Me.dFechaAplicacion.Name = "dFechaAplicacion"
        Me.dFechaAplicacion.ReadOnly = True
        Me.dFechaAplicacion.Width = 130
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(674, 381)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 6
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnEliminar
        '
        Me.btnEliminar.Enabled = False
        Me.btnEliminar.Location = New System.Drawing.Point(593, 381)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(75, 23)
        Me.btnEliminar.TabIndex = 5
        Me.btnEliminar.Text = "Eliminar"
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'gbObservaciones
        '
        Me.gbObservaciones.Controls.Add(Me.txtObservaciones)
        Me.gbObservaciones.Location = New System.Drawing.Point(12, 266)
        Me.gbObservaciones.Name = "gbObservaciones"
        Me.gbObservaciones.Size = New System.Drawing.Size(734, 100)
        Me.gbObservaciones.TabIndex = 4
        Me.gbObservaciones.TabStop = False
        Me.gbObservaciones.Text = "Motivo:"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(6, 19)
        Me.txtObservaciones.MaxLength = 200
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(722, 75)
        Me.txtObservaciones.TabIndex = 0
        '
        'frmEliminaEvaluacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(760, 413)
        Me.Controls.Add(Me.gbObservaciones)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.dgvEliminaEvaluacion)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.lblNombreNino)
        Me.Controls.Add(Me.gbCURP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEliminaEvaluacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Elimina Evaluación"
        Me.gbCURP.ResumeLayout(False)
        Me.gbCURP.PerformLayout()
        CType(Me.dgvEliminaEvaluacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbObservaciones.ResumeLayout(False)
        Me.gbObservaciones.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbCURP As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombreNino As System.Windows.Forms.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents dgvEliminaEvaluacion As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents sDsTipoEvaluacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionExamen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dProgarmadoDel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dProgramadoAl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaAplicacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gbObservaciones As System.Windows.Forms.GroupBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
End Class
