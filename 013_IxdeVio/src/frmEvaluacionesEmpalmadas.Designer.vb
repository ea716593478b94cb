<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvaluacionesEmpalmadas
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
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.EntryGrid1 = New System.Windows.Forms.DataGridView()
        Me.sCURPNino1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dProgramadoDel1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dProgramadoAl1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDsTipoEvaluacion1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sConcatenado1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iconsecutivo1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iCveTipoEvaluacion1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCveExamen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.EntryGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.Enabled = False
        Me.btnAceptar.Location = New System.Drawing.Point(609, 166)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(81, 29)
        Me.btnAceptar.TabIndex = 10
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(717, 166)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(81, 29)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Salir"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'EntryGrid1
        '
        Me.EntryGrid1.AllowUserToAddRows = False
        Me.EntryGrid1.AllowUserToDeleteRows = False
        Me.EntryGrid1.AllowUserToResizeRows = False
        Me.EntryGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EntryGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino1, Me.dProgramadoDel1, Me.dProgramadoAl1, Me.sDsTipoEvaluacion1, Me.sConcatenado1, Me.iconsecutivo1, Me.iCveTipoEvaluacion1, Me.cCveExamen})
        Me.EntryGrid1.Location = New System.Drawing.Point(2, 3)
        Me.EntryGrid1.MultiSelect = False
        Me.EntryGrid1.Name = "EntryGrid1"
        Me.EntryGrid1.ReadOnly = True
        Me.EntryGrid1.Size = New System.Drawing.Size(796, 150)
        Me.EntryGrid1.TabIndex = 12
        Me.EntryGrid1.AutoGenerateColumns = False
        '
        'sCURPNino1
        '
        Me.sCURPNino1.DataPropertyName = "scurpnino"
        Me.sCURPNino1.HeaderText = "CURP Niño"
        Me.sCURPNino1.Name = "sCURPNino1"
        Me.sCURPNino1.ReadOnly = True
        Me.sCURPNino1.Width = 150
        '
        'dProgramadoDel1
        '
        Me.dProgramadoDel1.DataPropertyName = "dProgramadoDel"
        Me.dProgramadoDel1.HeaderText = "Programdo del "
        Me.dProgramadoDel1.Name = "dProgramadoDel1"
        Me.dProgramadoDel1.ReadOnly = True
        Me.dProgramadoDel1.Width = 98
        '
        'dProgramadoAl1
        '
        Me.dProgramadoAl1.DataPropertyName = "dProgramadoAl"
        Me.dProgramadoAl1.HeaderText = "Programado al"
        Me.dProgramadoAl1.Name = "dProgramadoAl1"
        Me.dProgramadoAl1.ReadOnly = True
        Me.dProgramadoAl1.Width = 98
        '
        'sDsTipoEvaluacion1
        '
        Me.sDsTipoEvaluacion1.DataPropertyName = "sDsTipoEvaluacion"
        Me.sDsTipoEvaluacion1.HeaderText = "Tipo Evaluacion"
        Me.sDsTipoEvaluacion1.Name = "sDsTipoEvaluacion1"
        Me.sDsTipoEvaluacion1.ReadOnly = True
        Me.sDsTipoEvaluacion1.Width = 195
        '
        'sConcatenado1
        '
        Me.sConcatenado1.DataPropertyName = "sConcatenado"
        Me.sConcatenado1.HeaderText = "Examen"
        Me.sConcatenado1.Name = "sConcatenado1"
        Me.sConcatenado1.ReadOnly = True
        Me.sConcatenado1.Width = 210
        '
        'iconsecutivo1
        '
        Me.iconsecutivo1.DataPropertyName = "iconsecutivo"
        Me.iconsecutivo1.HeaderText = "consecutivo"
        Me.iconsecutivo1.Name = "iconsecutivo1"
        Me.iconsecutivo1.ReadOnly = True
        Me.iconsecutivo1.Visible = False
        '
        'iCveTipoEvaluacion1
        '
        Me.iCveTipoEvaluacion1.DataPropertyName = "iCveTipoEvaluacion"
        Me.iCveTipoEvaluacion1.HeaderText = "evaluacion"
        Me.iCveTipoEvaluacion1.Name = "iCveTipoEvaluacion1"
        Me.iCveTipoEvaluacion1.ReadOnly = True
        Me.iCveTipoEvaluacion1.Visible = False
        '
        'cCveExamen
        '
        Me.cCveExamen.DataPropertyName = "sCveExamen"
        Me.cCveExamen.HeaderText = "cCveExamen"
        Me.cCveExamen.Name = "cCveExamen"
        Me.cCveExamen.ReadOnly = True
        Me.cCveExamen.Visible = False
        '
        'frmEvaluacionesEmpalmadas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(800, 202)
        Me.Controls.Add(Me.EntryGrid1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEvaluacionesEmpalmadas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evaluaciones empalmadas"
        CType(Me.EntryGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents EntryGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents sCURPNino1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dProgramadoDel1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dProgramadoAl1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDsTipoEvaluacion1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sConcatenado1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iconsecutivo1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iCveTipoEvaluacion1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cCveExamen As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
