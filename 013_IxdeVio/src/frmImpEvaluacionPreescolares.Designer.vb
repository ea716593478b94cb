<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpEvaluacionPreescolares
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpEvaluacionPreescolares))
Me.GroupBox1 = New System.Windows.Forms.GroupBox
Me.GroupBox2 = New System.Windows.Forms.GroupBox
Me.txtNombre = New System.Windows.Forms.TextBox
Me.Label1 = New System.Windows.Forms.Label
Me.btnBuscarCompetencias = New System.Windows.Forms.Button
Me.txtCURP = New System.Windows.Forms.TextBox
Me.rbDesarrolloFisicoySalud = New System.Windows.Forms.RadioButton
Me.rbExpresion = New System.Windows.Forms.RadioButton
Me.rbConocimiento = New System.Windows.Forms.RadioButton
Me.rbPensamiento = New System.Windows.Forms.RadioButton
Me.rbLenguajeyCom = New System.Windows.Forms.RadioButton
Me.rbPersonalySocial = New System.Windows.Forms.RadioButton
Me.btnVistaPrevia = New System.Windows.Forms.Button
Me.btnSalir = New System.Windows.Forms.Button
Me.txtCurpBk = New System.Windows.Forms.TextBox
Me.GroupBox1.SuspendLayout()
Me.GroupBox2.SuspendLayout()
Me.SuspendLayout()
'
'GroupBox1
'
Me.GroupBox1.Controls.Add(Me.GroupBox2)
Me.GroupBox1.Controls.Add(Me.rbDesarrolloFisicoySalud)
Me.GroupBox1.Controls.Add(Me.rbExpresion)
Me.GroupBox1.Controls.Add(Me.rbConocimiento)
Me.GroupBox1.Controls.Add(Me.rbPensamiento)
Me.GroupBox1.Controls.Add(Me.rbLenguajeyCom)
Me.GroupBox1.Controls.Add(Me.rbPersonalySocial)
Me.GroupBox1.Location = New System.Drawing.Point(11, 12)
Me.GroupBox1.Name = "GroupBox1"
Me.GroupBox1.Size = New System.Drawing.Size(487, 284)
Me.GroupBox1.TabIndex = 1
Me.GroupBox1.TabStop = False
Me.GroupBox1.Text = "Evaluación del desarrollo del niño preescolar por competencias"
'
'GroupBox2
'
Me.GroupBox2.Controls.Add(Me.txtNombre)
Me.GroupBox2.Controls.Add(Me.Label1)
Me.GroupBox2.Controls.Add(Me.btnBuscarCompetencias)
Me.GroupBox2.Controls.Add(Me.txtCURP)
Me.GroupBox2.Location = New System.Drawing.Point(16, 30)
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.Size = New System.Drawing.Size(452, 100)
Me.GroupBox2.TabIndex = 6
Me.GroupBox2.TabStop = False
Me.GroupBox2.Text = "CURP"
'
'txtNombre
'
Me.txtNombre.Enabled = False
Me.txtNombre.Location = New System.Drawing.Point(6, 63)
Me.txtNombre.Name = "txtNombre"
Me.txtNombre.Size = New System.Drawing.Size(440, 20)
Me.txtNombre.TabIndex = 4
'
'Label1
'
Me.Label1.AutoSize = True
Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label1.Location = New System.Drawing.Point(6, 47)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(58, 13)
Me.Label1.TabIndex = 3
Me.Label1.Text = "Nombre: "
'
'btnBuscarCompetencias
'
Me.btnBuscarCompetencias.BackColor = System.Drawing.Color.White
Me.btnBuscarCompetencias.Image = CType(resources.GetObject("btnBuscarCompetencias.Image"), System.Drawing.Image)
Me.btnBuscarCompetencias.Location = New System.Drawing.Point(216, 16)
Me.btnBuscarCompetencias.Name = "btnBuscarCompetencias"
Me.btnBuscarCompetencias.Size = New System.Drawing.Size(24, 24)
Me.btnBuscarCompetencias.TabIndex = 1
Me.btnBuscarCompetencias.UseVisualStyleBackColor = False
'
'txtCURP
'
Me.txtCURP.Enabled = False
Me.txtCURP.Location = New System.Drawing.Point(8, 16)
Me.txtCURP.Name = "txtCURP"
Me.txtCURP.Size = New System.Drawing.Size(200, 20)
Me.txtCURP.TabIndex = 0
'
'rbDesarrolloFisicoySalud
'
Me.rbDesarrolloFisicoySalud.AutoSize = True
Me.rbDesarrolloFisicoySalud.Location = New System.Drawing.Point(290, 242)
Me.rbDesarrolloFisicoySalud.Name = "rbDesarrolloFisicoySalud"
Me.rbDesarrolloFisicoySalud.Size = New System.Drawing.Size(137, 17)
Me.rbDesarrolloFisicoySalud.TabIndex = 5
Me.rbDesarrolloFisicoySalud.TabStop = True
Me.rbDesarrolloFisicoySalud.Text = "Desarrollo físico y salud"
Me.rbDesarrolloFisicoySalud.UseVisualStyleBackColor = True
'
'rbExpresion
'
Me.rbExpresion.AutoSize = True
Me.rbExpresion.Location = New System.Drawing.Point(290, 193)
Me.rbExpresion.Name = "rbExpresion"
Me.rbExpresion.Size = New System.Drawing.Size(178, 17)
Me.rbExpresion.TabIndex = 4
Me.rbExpresion.TabStop = True
Me.rbExpresion.Text = "Expresión y apreciación artística"
Me.rbExpresion.UseVisualStyleBackColor = True
'
'rbConocimiento
'
Me.rbConocimiento.AutoSize = True
Me.rbConocimiento.Location = New System.Drawing.Point(290, 149)
Me.rbConocimiento.Name = "rbConocimiento"
Me.rbConocimiento.Size = New System.Drawing.Size(141, 17)
Me.rbConocimiento.TabIndex = 3
Me.rbConocimiento.TabStop = True
Me.rbConocimiento.Text = "Conocimiento del mundo"
Me.rbConocimiento.UseVisualStyleBackColor = True
'
'rbPensamiento
'
Me.rbPensamiento.AutoSize = True
Me.rbPensamiento.Location = New System.Drawing.Point(16, 242)
Me.rbPensamiento.Name = "rbPensamiento"
Me.rbPensamiento.Size = New System.Drawing.Size(143, 17)
Me.rbPensamiento.TabIndex = 2
Me.rbPensamiento.TabStop = True
Me.rbPensamiento.Text = "Pensamiento matemático"
Me.rbPensamiento.UseVisualStyleBackColor = True
'
'rbLenguajeyCom
'
Me.rbLenguajeyCom.AutoSize = True
Me.rbLenguajeyCom.Location = New System.Drawing.Point(16, 193)
Me.rbLenguajeyCom.Name = "rbLenguajeyCom"
Me.rbLenguajeyCom.Size = New System.Drawing.Size(146, 17)
Me.rbLenguajeyCom.TabIndex = 1
Me.rbLenguajeyCom.TabStop = True
Me.rbLenguajeyCom.Text = "Lenguaje y comunicación"
Me.rbLenguajeyCom.UseVisualStyleBackColor = True
'
'rbPersonalySocial
'
Me.rbPersonalySocial.AutoSize = True
Me.rbPersonalySocial.Location = New System.Drawing.Point(16, 149)
Me.rbPersonalySocial.Name = "rbPersonalySocial"
Me.rbPersonalySocial.Size = New System.Drawing.Size(153, 17)
Me.rbPersonalySocial.TabIndex = 0
Me.rbPersonalySocial.TabStop = True
Me.rbPersonalySocial.Text = "Desarrollo personal y social"
Me.rbPersonalySocial.UseVisualStyleBackColor = True
'
'btnVistaPrevia
'
Me.btnVistaPrevia.Location = New System.Drawing.Point(342, 362)
Me.btnVistaPrevia.Name = "btnVistaPrevia"
Me.btnVistaPrevia.Size = New System.Drawing.Size(75, 23)
Me.btnVistaPrevia.TabIndex = 2
Me.btnVistaPrevia.Text = "Vista Previa"
Me.btnVistaPrevia.UseVisualStyleBackColor = True
'
'btnSalir
'
Me.btnSalir.Location = New System.Drawing.Point(423, 362)
Me.btnSalir.Name = "btnSalir"
Me.btnSalir.Size = New System.Drawing.Size(75, 23)
Me.btnSalir.TabIndex = 3
Me.btnSalir.Text = "Salir"
Me.btnSalir.UseVisualStyleBackColor = True
'
'txtCurpBk
'
Me.txtCurpBk.Enabled = False
Me.txtCurpBk.Location = New System.Drawing.Point(326, 365)
Me.txtCurpBk.Name = "txtCurpBk"
Me.txtCurpBk.Size = New System.Drawing.Size(10, 20)
Me.txtCurpBk.TabIndex = 4
Me.txtCurpBk.Visible = False
'
'frmImpEvaluacionPreescolares
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.Color.White
Me.ClientSize = New System.Drawing.Size(510, 396)
Me.Controls.Add(Me.txtCurpBk)
Me.Controls.Add(Me.btnSalir)
Me.Controls.Add(Me.btnVistaPrevia)
Me.Controls.Add(Me.GroupBox1)
Me.Name = "frmImpEvaluacionPreescolares"
Me.Text = "Imprimir Evaluación de Preescolares"
Me.GroupBox1.ResumeLayout(False)
Me.GroupBox1.PerformLayout()
Me.GroupBox2.ResumeLayout(False)
Me.GroupBox2.PerformLayout()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCompetencias As System.Windows.Forms.Button
    Friend WithEvents txtCURP As System.Windows.Forms.TextBox
    Friend WithEvents rbDesarrolloFisicoySalud As System.Windows.Forms.RadioButton
    Friend WithEvents rbExpresion As System.Windows.Forms.RadioButton
    Friend WithEvents rbConocimiento As System.Windows.Forms.RadioButton
    Friend WithEvents rbPensamiento As System.Windows.Forms.RadioButton
    Friend WithEvents rbLenguajeyCom As System.Windows.Forms.RadioButton
    Friend WithEvents rbPersonalySocial As System.Windows.Forms.RadioButton
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents txtCurpBk As System.Windows.Forms.TextBox
End Class
