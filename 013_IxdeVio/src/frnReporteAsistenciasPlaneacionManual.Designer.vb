<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frnReporteAsistenciasPlaneacionManual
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
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.lblTituloRegLacI = New System.Windows.Forms.Label()
        Me.lblTituloRegLacII = New System.Windows.Forms.Label()
        Me.lblTituloRegComI = New System.Windows.Forms.Label()
        Me.lblTituloRegComII = New System.Windows.Forms.Label()
        Me.lblTituloRegComIII = New System.Windows.Forms.Label()
        Me.lblTituloRegTraI = New System.Windows.Forms.Label()
        Me.lblTituloRegTraII = New System.Windows.Forms.Label()
        Me.lblTituloRegNorI = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegLacI = New System.Windows.Forms.Label()
        Me.gpbAsistenciasManuales = New System.Windows.Forms.GroupBox()
        Me.lblAsistenciasRegNorI = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegTraII = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegTraI = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegComIII = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegComII = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegComI = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegLacII = New System.Windows.Forms.Label()
        Me.lblTituloRegNorII = New System.Windows.Forms.Label()
        Me.lblAsistenciasRegNorII = New System.Windows.Forms.Label()
        Me.gpbAsistenciasManuales.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(188, 259)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 1
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'lblTituloRegLacI
        '
        Me.lblTituloRegLacI.AutoSize = True
        Me.lblTituloRegLacI.Location = New System.Drawing.Point(19, 31)
        Me.lblTituloRegLacI.Name = "lblTituloRegLacI"
        Me.lblTituloRegLacI.Size = New System.Drawing.Size(46, 13)
        Me.lblTituloRegLacI.TabIndex = 0
        Me.lblTituloRegLacI.Text = "Lácteo I"
        '
        'lblTituloRegLacII
        '
        Me.lblTituloRegLacII.AutoSize = True
        Me.lblTituloRegLacII.Location = New System.Drawing.Point(19, 53)
        Me.lblTituloRegLacII.Name = "lblTituloRegLacII"
        Me.lblTituloRegLacII.Size = New System.Drawing.Size(49, 13)
        Me.lblTituloRegLacII.TabIndex = 1
        Me.lblTituloRegLacII.Text = "Lácteo II"
        '
        'lblTituloRegComI
        '
        Me.lblTituloRegComI.AutoSize = True
        Me.lblTituloRegComI.Location = New System.Drawing.Point(19, 75)
        Me.lblTituloRegComI.Name = "lblTituloRegComI"
        Me.lblTituloRegComI.Size = New System.Drawing.Size(88, 13)
        Me.lblTituloRegComI.TabIndex = 2
        Me.lblTituloRegComI.Text = "Complementaria I"
        '
        'lblTituloRegComII
        '
        Me.lblTituloRegComII.AutoSize = True
        Me.lblTituloRegComII.Location = New System.Drawing.Point(19, 97)
        Me.lblTituloRegComII.Name = "lblTituloRegComII"
        Me.lblTituloRegComII.Size = New System.Drawing.Size(91, 13)
        Me.lblTituloRegComII.TabIndex = 3
        Me.lblTituloRegComII.Text = "Complementaria II"
        '
        'lblTituloRegComIII
        '
        Me.lblTituloRegComIII.AutoSize = True
        Me.lblTituloRegComIII.Location = New System.Drawing.Point(19, 119)
        Me.lblTituloRegComIII.Name = "lblTituloRegComIII"
        Me.lblTituloRegComIII.Size = New System.Drawing.Size(94, 13)
        Me.lblTituloRegComIII.TabIndex = 4
        Me.lblTituloRegComIII.Text = "Complementaria III"
        '
        'lblTituloRegTraI
        '
        Me.lblTituloRegTraI.AutoSize = True
        Me.lblTituloRegTraI.Location = New System.Drawing.Point(19, 141)
        Me.lblTituloRegTraI.Name = "lblTituloRegTraI"
        Me.lblTituloRegTraI.Size = New System.Drawing.Size(70, 13)
        Me.lblTituloRegTraI.TabIndex = 5
        Me.lblTituloRegTraI.Text = "Transicional I"
        '
        'lblTituloRegTraII
        '
        Me.lblTituloRegTraII.AutoSize = True
        Me.lblTituloRegTraII.Location = New System.Drawing.Point(19, 164)
        Me.lblTituloRegTraII.Name = "lblTituloRegTraII"
        Me.lblTituloRegTraII.Size = New System.Drawing.Size(73, 13)
        Me.lblTituloRegTraII.TabIndex = 6
        Me.lblTituloRegTraII.Text = "Transicional II"
        '
        'lblTituloRegNorI
        '
        Me.lblTituloRegNorI.AutoSize = True
        Me.lblTituloRegNorI.Location = New System.Drawing.Point(19, 186)
        Me.lblTituloRegNorI.Name = "lblTituloRegNorI"
        Me.lblTituloRegNorI.Size = New System.Drawing.Size(46, 13)
        Me.lblTituloRegNorI.TabIndex = 7
        Me.lblTituloRegNorI.Text = "Normal I"
        '
        'lblAsistenciasRegLacI
        '
        Me.lblAsistenciasRegLacI.AutoSize = True
        Me.lblAsistenciasRegLacI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegLacI.Location = New System.Drawing.Point(201, 30)
        Me.lblAsistenciasRegLacI.Name = "lblAsistenciasRegLacI"
        Me.lblAsistenciasRegLacI.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegLacI.TabIndex = 8
        Me.lblAsistenciasRegLacI.Text = "0"
        '
        'gpbAsistenciasManuales
        '
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegNorII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegNorII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegNorI)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegTraII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegTraI)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegComIII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegComII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegComI)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegLacII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblAsistenciasRegLacI)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegNorI)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegTraII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegTraI)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegComIII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegComII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegComI)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegLacII)
        Me.gpbAsistenciasManuales.Controls.Add(Me.lblTituloRegLacI)
        Me.gpbAsistenciasManuales.Location = New System.Drawing.Point(22, 12)
        Me.gpbAsistenciasManuales.Name = "gpbAsistenciasManuales"
        Me.gpbAsistenciasManuales.Size = New System.Drawing.Size(241, 238)
        Me.gpbAsistenciasManuales.TabIndex = 0
        Me.gpbAsistenciasManuales.TabStop = False
        Me.gpbAsistenciasManuales.Text = "Asistencias por Régimen Alimenticio"
        '
        'lblAsistenciasRegNorI
        '
        Me.lblAsistenciasRegNorI.AutoSize = True
        Me.lblAsistenciasRegNorI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegNorI.Location = New System.Drawing.Point(201, 186)
        Me.lblAsistenciasRegNorI.Name = "lblAsistenciasRegNorI"
        Me.lblAsistenciasRegNorI.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblAsistenciasRegNorI.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegNorI.TabIndex = 15
        Me.lblAsistenciasRegNorI.Text = "0"
        '
        'lblAsistenciasRegTraII
        '
        Me.lblAsistenciasRegTraII.AutoSize = True
        Me.lblAsistenciasRegTraII.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegTraII.Location = New System.Drawing.Point(201, 164)
        Me.lblAsistenciasRegTraII.Name = "lblAsistenciasRegTraII"
        Me.lblAsistenciasRegTraII.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegTraII.TabIndex = 14
        Me.lblAsistenciasRegTraII.Text = "0"
        '
        'lblAsistenciasRegTraI
        '
        Me.lblAsistenciasRegTraI.AutoSize = True
        Me.lblAsistenciasRegTraI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegTraI.Location = New System.Drawing.Point(201, 141)
        Me.lblAsistenciasRegTraI.Name = "lblAsistenciasRegTraI"
        Me.lblAsistenciasRegTraI.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegTraI.TabIndex = 13
        Me.lblAsistenciasRegTraI.Text = "0"
        '
        'lblAsistenciasRegComIII
        '
        Me.lblAsistenciasRegComIII.AutoSize = True
        Me.lblAsistenciasRegComIII.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegComIII.Location = New System.Drawing.Point(201, 119)
        Me.lblAsistenciasRegComIII.Name = "lblAsistenciasRegComIII"
        Me.lblAsistenciasRegComIII.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegComIII.TabIndex = 12
        Me.lblAsistenciasRegComIII.Text = "0"
        '
        'lblAsistenciasRegComII
        '
        Me.lblAsistenciasRegComII.AutoSize = True
        Me.lblAsistenciasRegComII.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegComII.Location = New System.Drawing.Point(201, 97)
        Me.lblAsistenciasRegComII.Name = "lblAsistenciasRegComII"
        Me.lblAsistenciasRegComII.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegComII.TabIndex = 11
        Me.lblAsistenciasRegComII.Text = "0"
        '
        'lblAsistenciasRegComI
        '
        Me.lblAsistenciasRegComI.AutoSize = True
        Me.lblAsistenciasRegComI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegComI.Location = New System.Drawing.Point(201, 75)
        Me.lblAsistenciasRegComI.Name = "lblAsistenciasRegComI"
        Me.lblAsistenciasRegComI.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegComI.TabIndex = 10
        Me.lblAsistenciasRegComI.Text = "0"
        '
        'lblAsistenciasRegLacII
        '
        Me.lblAsistenciasRegLacII.AutoSize = True
        Me.lblAsistenciasRegLacII.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegLacII.Location = New System.Drawing.Point(201, 53)
        Me.lblAsistenciasRegLacII.Name = "lblAsistenciasRegLacII"
        Me.lblAsistenciasRegLacII.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegLacII.TabIndex = 9
        Me.lblAsistenciasRegLacII.Text = "0"
        '
        'lblTituloRegNorII
        '
        Me.lblTituloRegNorII.AutoSize = True
        Me.lblTituloRegNorII.Location = New System.Drawing.Point(19, 208)
        Me.lblTituloRegNorII.Name = "lblTituloRegNorII"
        Me.lblTituloRegNorII.Size = New System.Drawing.Size(49, 13)
        Me.lblTituloRegNorII.TabIndex = 16
        Me.lblTituloRegNorII.Text = "Normal II"
        '
        'lblAsistenciasRegNorII
        '
        Me.lblAsistenciasRegNorII.AutoSize = True
        Me.lblAsistenciasRegNorII.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsistenciasRegNorII.Location = New System.Drawing.Point(201, 208)
        Me.lblAsistenciasRegNorII.Name = "lblAsistenciasRegNorII"
        Me.lblAsistenciasRegNorII.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblAsistenciasRegNorII.Size = New System.Drawing.Size(14, 13)
        Me.lblAsistenciasRegNorII.TabIndex = 17
        Me.lblAsistenciasRegNorII.Text = "0"
        '
        'frnReporteAsistenciasPlaneacionManual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(283, 291)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.gpbAsistenciasManuales)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frnReporteAsistenciasPlaneacionManual"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asistencias de Planeación Manual"
        Me.gpbAsistenciasManuales.ResumeLayout(False)
        Me.gpbAsistenciasManuales.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents lblTituloRegLacI As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegLacII As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegComI As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegComII As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegComIII As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegTraI As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegTraII As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegNorI As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegLacI As System.Windows.Forms.Label
    Friend WithEvents gpbAsistenciasManuales As System.Windows.Forms.GroupBox
    Friend WithEvents lblAsistenciasRegNorI As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegTraII As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegTraI As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegComIII As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegComII As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegComI As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegLacII As System.Windows.Forms.Label
    Friend WithEvents lblAsistenciasRegNorII As System.Windows.Forms.Label
    Friend WithEvents lblTituloRegNorII As System.Windows.Forms.Label
End Class
