<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDictamenMed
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
        Me.gbDatosNino = New System.Windows.Forms.GroupBox()
        Me.lblMesesNacidoServer = New System.Windows.Forms.Label()
        Me.lblNombreServer = New System.Windows.Forms.Label()
        Me.lblCURPServer = New System.Windows.Forms.Label()
        Me.lblMesesNacido = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblCURP = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.dtFechaNacimiento = New System.Windows.Forms.DateTimePicker()
        Me.dtFecha = New System.Windows.Forms.DateTimePicker()
        Me.chkRevaloracion = New System.Windows.Forms.CheckBox()
        Me.dtRevaloracion = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbPesoEmaciacionSevera_3 = New System.Windows.Forms.RadioButton()
        Me.rbPesoEmaciacion_2 = New System.Windows.Forms.RadioButton()
        Me.rbPesoPesoNormal_1 = New System.Windows.Forms.RadioButton()
        Me.rbPesoIdeal0 = New System.Windows.Forms.RadioButton()
        Me.rbPesoPesoNormalConPosible1 = New System.Windows.Forms.RadioButton()
        Me.rbPesoSobrepeso2 = New System.Windows.Forms.RadioButton()
        Me.rbPesoObesidad3 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbTallaBajaSevera_3 = New System.Windows.Forms.RadioButton()
        Me.rbTallaBaja_2 = New System.Windows.Forms.RadioButton()
        Me.rbTallaNormal_1 = New System.Windows.Forms.RadioButton()
        Me.rbTallaIdeal0 = New System.Windows.Forms.RadioButton()
        Me.rbTallaNormal1 = New System.Windows.Forms.RadioButton()
        Me.rbTallaNormal2 = New System.Windows.Forms.RadioButton()
        Me.rbTallaAlta3 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtFechaDicta = New System.Windows.Forms.DateTimePicker()
        Me.gbDatosNino.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDatosNino
        '
        Me.gbDatosNino.Controls.Add(Me.lblMesesNacidoServer)
        Me.gbDatosNino.Controls.Add(Me.lblNombreServer)
        Me.gbDatosNino.Controls.Add(Me.lblCURPServer)
        Me.gbDatosNino.Controls.Add(Me.lblMesesNacido)
        Me.gbDatosNino.Controls.Add(Me.lblNombre)
        Me.gbDatosNino.Controls.Add(Me.lblCURP)
        Me.gbDatosNino.Location = New System.Drawing.Point(7, 12)
        Me.gbDatosNino.Name = "gbDatosNino"
        Me.gbDatosNino.Size = New System.Drawing.Size(577, 99)
        Me.gbDatosNino.TabIndex = 1
        Me.gbDatosNino.TabStop = False
        Me.gbDatosNino.Text = "Datos del Niño"
        '
        'lblMesesNacidoServer
        '
        Me.lblMesesNacidoServer.AutoSize = True
        Me.lblMesesNacidoServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMesesNacidoServer.Location = New System.Drawing.Point(90, 70)
        Me.lblMesesNacidoServer.Name = "lblMesesNacidoServer"
        Me.lblMesesNacidoServer.Size = New System.Drawing.Size(45, 13)
        Me.lblMesesNacidoServer.TabIndex = 5
        Me.lblMesesNacidoServer.Text = "Label3"
        '
        'lblNombreServer
        '
        Me.lblNombreServer.AutoSize = True
        Me.lblNombreServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreServer.Location = New System.Drawing.Point(90, 48)
        Me.lblNombreServer.Name = "lblNombreServer"
        Me.lblNombreServer.Size = New System.Drawing.Size(45, 13)
        Me.lblNombreServer.TabIndex = 3
        Me.lblNombreServer.Text = "Label2"
        '
        'lblCURPServer
        '
        Me.lblCURPServer.AutoSize = True
        Me.lblCURPServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCURPServer.Location = New System.Drawing.Point(90, 25)
        Me.lblCURPServer.Name = "lblCURPServer"
        Me.lblCURPServer.Size = New System.Drawing.Size(45, 13)
        Me.lblCURPServer.TabIndex = 1
        Me.lblCURPServer.Text = "Label1"
        '
        'lblMesesNacido
        '
        Me.lblMesesNacido.AutoSize = True
        Me.lblMesesNacido.Location = New System.Drawing.Point(6, 70)
        Me.lblMesesNacido.Name = "lblMesesNacido"
        Me.lblMesesNacido.Size = New System.Drawing.Size(78, 13)
        Me.lblMesesNacido.TabIndex = 4
        Me.lblMesesNacido.Text = "Meses Nacido:"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(6, 48)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre:"
        '
        'lblCURP
        '
        Me.lblCURP.AutoSize = True
        Me.lblCURP.Location = New System.Drawing.Point(6, 25)
        Me.lblCURP.Name = "lblCURP"
        Me.lblCURP.Size = New System.Drawing.Size(40, 13)
        Me.lblCURP.TabIndex = 0
        Me.lblCURP.Text = "CURP:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(577, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Dictamen del Medico"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 504)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Observaciones:"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(91, 501)
        Me.txtObservaciones.MaxLength = 300
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(493, 92)
        Me.txtObservaciones.TabIndex = 7
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(420, 599)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 8
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(509, 599)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'dtFechaNacimiento
        '
        Me.dtFechaNacimiento.Location = New System.Drawing.Point(485, 117)
        Me.dtFechaNacimiento.Name = "dtFechaNacimiento"
        Me.dtFechaNacimiento.Size = New System.Drawing.Size(99, 20)
        Me.dtFechaNacimiento.TabIndex = 10
        Me.dtFechaNacimiento.Visible = False
        '
        'dtFecha
        '
        Me.dtFecha.Location = New System.Drawing.Point(390, 117)
        Me.dtFecha.Name = "dtFecha"
        Me.dtFecha.Size = New System.Drawing.Size(91, 20)
        Me.dtFecha.TabIndex = 11
        Me.dtFecha.Visible = False
        '
        'chkRevaloracion
        '
        Me.chkRevaloracion.AutoSize = True
        Me.chkRevaloracion.Location = New System.Drawing.Point(7, 463)
        Me.chkRevaloracion.Name = "chkRevaloracion"
        Me.chkRevaloracion.Size = New System.Drawing.Size(135, 17)
        Me.chkRevaloracion.TabIndex = 13
        Me.chkRevaloracion.Text = "Requiere Revaloración"
        Me.chkRevaloracion.UseVisualStyleBackColor = True
        '
        'dtRevaloracion
        '
        Me.dtRevaloracion.CustomFormat = "dd/MM/YYYY"
        Me.dtRevaloracion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtRevaloracion.Location = New System.Drawing.Point(148, 463)
        Me.dtRevaloracion.Name = "dtRevaloracion"
        Me.dtRevaloracion.Size = New System.Drawing.Size(99, 20)
        Me.dtRevaloracion.TabIndex = 14
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbPesoEmaciacionSevera_3)
        Me.GroupBox1.Controls.Add(Me.rbPesoEmaciacion_2)
        Me.GroupBox1.Controls.Add(Me.rbPesoPesoNormal_1)
        Me.GroupBox1.Controls.Add(Me.rbPesoIdeal0)
        Me.GroupBox1.Controls.Add(Me.rbPesoPesoNormalConPosible1)
        Me.GroupBox1.Controls.Add(Me.rbPesoSobrepeso2)
        Me.GroupBox1.Controls.Add(Me.rbPesoObesidad3)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 198)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(275, 249)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Evaluación del Peso"
        '
        'rbPesoEmaciacionSevera_3
        '
        Me.rbPesoEmaciacionSevera_3.AutoSize = True
        Me.rbPesoEmaciacionSevera_3.Location = New System.Drawing.Point(5, 227)
        Me.rbPesoEmaciacionSevera_3.Name = "rbPesoEmaciacionSevera_3"
        Me.rbPesoEmaciacionSevera_3.Size = New System.Drawing.Size(135, 17)
        Me.rbPesoEmaciacionSevera_3.TabIndex = 6
        Me.rbPesoEmaciacionSevera_3.TabStop = True
        Me.rbPesoEmaciacionSevera_3.Text = "Emaciacion Severa (-3)"
        Me.rbPesoEmaciacionSevera_3.UseVisualStyleBackColor = True
        '
        'rbPesoEmaciacion_2
        '
        Me.rbPesoEmaciacion_2.AutoSize = True
        Me.rbPesoEmaciacion_2.Location = New System.Drawing.Point(6, 197)
        Me.rbPesoEmaciacion_2.Name = "rbPesoEmaciacion_2"
        Me.rbPesoEmaciacion_2.Size = New System.Drawing.Size(98, 17)
        Me.rbPesoEmaciacion_2.TabIndex = 5
        Me.rbPesoEmaciacion_2.TabStop = True
        Me.rbPesoEmaciacion_2.Text = "Emaciacion (-2)"
        Me.rbPesoEmaciacion_2.UseVisualStyleBackColor = True
        '
        'rbPesoPesoNormal_1
        '
        Me.rbPesoPesoNormal_1.AutoSize = True
        Me.rbPesoPesoNormal_1.Location = New System.Drawing.Point(5, 164)
        Me.rbPesoPesoNormal_1.Name = "rbPesoPesoNormal_1"
        Me.rbPesoPesoNormal_1.Size = New System.Drawing.Size(103, 17)
        Me.rbPesoPesoNormal_1.TabIndex = 4
        Me.rbPesoPesoNormal_1.TabStop = True
        Me.rbPesoPesoNormal_1.Text = "Peso Normal (-1)"
        Me.rbPesoPesoNormal_1.UseVisualStyleBackColor = True
        '
        'rbPesoIdeal0
        '
        Me.rbPesoIdeal0.AutoSize = True
        Me.rbPesoIdeal0.Location = New System.Drawing.Point(6, 132)
        Me.rbPesoIdeal0.Name = "rbPesoIdeal0"
        Me.rbPesoIdeal0.Size = New System.Drawing.Size(63, 17)
        Me.rbPesoIdeal0.TabIndex = 3
        Me.rbPesoIdeal0.TabStop = True
        Me.rbPesoIdeal0.Text = "Ideal (0)"
        Me.rbPesoIdeal0.UseVisualStyleBackColor = True
        '
        'rbPesoPesoNormalConPosible1
        '
        Me.rbPesoPesoNormalConPosible1.Location = New System.Drawing.Point(5, 82)
        Me.rbPesoPesoNormalConPosible1.Name = "rbPesoPesoNormalConPosible1"
        Me.rbPesoPesoNormalConPosible1.Size = New System.Drawing.Size(264, 52)
        Me.rbPesoPesoNormalConPosible1.TabIndex = 2
        Me.rbPesoPesoNormalConPosible1.TabStop = True
        Me.rbPesoPesoNormalConPosible1.Text = "Peso normal con posible riesgo de sobrepeso (1)"
        Me.rbPesoPesoNormalConPosible1.UseVisualStyleBackColor = True
        '
        'rbPesoSobrepeso2
        '
        Me.rbPesoSobrepeso2.AutoSize = True
        Me.rbPesoSobrepeso2.Location = New System.Drawing.Point(4, 65)
        Me.rbPesoSobrepeso2.Name = "rbPesoSobrepeso2"
        Me.rbPesoSobrepeso2.Size = New System.Drawing.Size(91, 17)
        Me.rbPesoSobrepeso2.TabIndex = 1
        Me.rbPesoSobrepeso2.TabStop = True
        Me.rbPesoSobrepeso2.Text = "Sobrepeso (2)"
        Me.rbPesoSobrepeso2.UseVisualStyleBackColor = True
        '
        'rbPesoObesidad3
        '
        Me.rbPesoObesidad3.AutoSize = True
        Me.rbPesoObesidad3.Location = New System.Drawing.Point(6, 28)
        Me.rbPesoObesidad3.Name = "rbPesoObesidad3"
        Me.rbPesoObesidad3.Size = New System.Drawing.Size(85, 17)
        Me.rbPesoObesidad3.TabIndex = 0
        Me.rbPesoObesidad3.TabStop = True
        Me.rbPesoObesidad3.Text = "Obesidad (3)"
        Me.rbPesoObesidad3.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbTallaBajaSevera_3)
        Me.GroupBox2.Controls.Add(Me.rbTallaBaja_2)
        Me.GroupBox2.Controls.Add(Me.rbTallaNormal_1)
        Me.GroupBox2.Controls.Add(Me.rbTallaIdeal0)
        Me.GroupBox2.Controls.Add(Me.rbTallaNormal1)
        Me.GroupBox2.Controls.Add(Me.rbTallaNormal2)
        Me.GroupBox2.Controls.Add(Me.rbTallaAlta3)
        Me.GroupBox2.Location = New System.Drawing.Point(309, 198)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(275, 249)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Evaluacion de la Talla"
        '
        'rbTallaBajaSevera_3
        '
        Me.rbTallaBajaSevera_3.AutoSize = True
        Me.rbTallaBajaSevera_3.Location = New System.Drawing.Point(6, 227)
        Me.rbTallaBajaSevera_3.Name = "rbTallaBajaSevera_3"
        Me.rbTallaBajaSevera_3.Size = New System.Drawing.Size(130, 17)
        Me.rbTallaBajaSevera_3.TabIndex = 6
        Me.rbTallaBajaSevera_3.TabStop = True
        Me.rbTallaBajaSevera_3.Text = "Talla Baja Severa  (-3)"
        Me.rbTallaBajaSevera_3.UseVisualStyleBackColor = True
        '
        'rbTallaBaja_2
        '
        Me.rbTallaBaja_2.AutoSize = True
        Me.rbTallaBaja_2.Location = New System.Drawing.Point(6, 197)
        Me.rbTallaBaja_2.Name = "rbTallaBaja_2"
        Me.rbTallaBaja_2.Size = New System.Drawing.Size(93, 17)
        Me.rbTallaBaja_2.TabIndex = 5
        Me.rbTallaBaja_2.TabStop = True
        Me.rbTallaBaja_2.Text = "Talla Baja  (-2)"
        Me.rbTallaBaja_2.UseVisualStyleBackColor = True
        '
        'rbTallaNormal_1
        '
        Me.rbTallaNormal_1.AutoSize = True
        Me.rbTallaNormal_1.Location = New System.Drawing.Point(6, 164)
        Me.rbTallaNormal_1.Name = "rbTallaNormal_1"
        Me.rbTallaNormal_1.Size = New System.Drawing.Size(105, 17)
        Me.rbTallaNormal_1.TabIndex = 4
        Me.rbTallaNormal_1.TabStop = True
        Me.rbTallaNormal_1.Text = "Talla Normal  (-1)"
        Me.rbTallaNormal_1.UseVisualStyleBackColor = True
        '
        'rbTallaIdeal0
        '
        Me.rbTallaIdeal0.AutoSize = True
        Me.rbTallaIdeal0.Location = New System.Drawing.Point(6, 132)
        Me.rbTallaIdeal0.Name = "rbTallaIdeal0"
        Me.rbTallaIdeal0.Size = New System.Drawing.Size(89, 17)
        Me.rbTallaIdeal0.TabIndex = 3
        Me.rbTallaIdeal0.TabStop = True
        Me.rbTallaIdeal0.Text = "Talla Ideal (0)"
        Me.rbTallaIdeal0.UseVisualStyleBackColor = True
        '
        'rbTallaNormal1
        '
        Me.rbTallaNormal1.AutoSize = True
        Me.rbTallaNormal1.Location = New System.Drawing.Point(6, 100)
        Me.rbTallaNormal1.Name = "rbTallaNormal1"
        Me.rbTallaNormal1.Size = New System.Drawing.Size(99, 17)
        Me.rbTallaNormal1.TabIndex = 2
        Me.rbTallaNormal1.TabStop = True
        Me.rbTallaNormal1.Text = "Talla Normal (1)"
        Me.rbTallaNormal1.UseVisualStyleBackColor = True
        '
        'rbTallaNormal2
        '
        Me.rbTallaNormal2.AutoSize = True
        Me.rbTallaNormal2.Location = New System.Drawing.Point(6, 65)
        Me.rbTallaNormal2.Name = "rbTallaNormal2"
        Me.rbTallaNormal2.Size = New System.Drawing.Size(99, 17)
        Me.rbTallaNormal2.TabIndex = 1
        Me.rbTallaNormal2.TabStop = True
        Me.rbTallaNormal2.Text = "Talla Normal (2)"
        Me.rbTallaNormal2.UseVisualStyleBackColor = True
        '
        'rbTallaAlta3
        '
        Me.rbTallaAlta3.AutoSize = True
        Me.rbTallaAlta3.Location = New System.Drawing.Point(6, 28)
        Me.rbTallaAlta3.Name = "rbTallaAlta3"
        Me.rbTallaAlta3.Size = New System.Drawing.Size(84, 17)
        Me.rbTallaAlta3.TabIndex = 0
        Me.rbTallaAlta3.TabStop = True
        Me.rbTallaAlta3.Text = "Talla Alta (3)"
        Me.rbTallaAlta3.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(375, 163)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Fecha de valoración:"
        '
        'dtFechaDicta
        '
        Me.dtFechaDicta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFechaDicta.Location = New System.Drawing.Point(485, 161)
        Me.dtFechaDicta.Name = "dtFechaDicta"
        Me.dtFechaDicta.Size = New System.Drawing.Size(99, 20)
        Me.dtFechaDicta.TabIndex = 25
        '
        'frmDictamenMed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(591, 626)
        Me.Controls.Add(Me.dtFechaDicta)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dtRevaloracion)
        Me.Controls.Add(Me.chkRevaloracion)
        Me.Controls.Add(Me.dtFecha)
        Me.Controls.Add(Me.dtFechaNacimiento)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbDatosNino)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDictamenMed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dictamen medico"
        Me.gbDatosNino.ResumeLayout(False)
        Me.gbDatosNino.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbDatosNino As System.Windows.Forms.GroupBox
    Friend WithEvents lblMesesNacidoServer As System.Windows.Forms.Label
    Friend WithEvents lblNombreServer As System.Windows.Forms.Label
    Friend WithEvents lblCURPServer As System.Windows.Forms.Label
    Friend WithEvents lblMesesNacido As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents lblCURP As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents dtFechaNacimiento As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRevaloracion As System.Windows.Forms.CheckBox
    Friend WithEvents dtRevaloracion As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtFechaDicta As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbTallaBajaSevera_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTallaBaja_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTallaNormal_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTallaIdeal0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTallaNormal1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTallaNormal2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTallaAlta3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPesoEmaciacionSevera_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPesoEmaciacion_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPesoPesoNormal_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPesoIdeal0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPesoPesoNormalConPosible1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPesoSobrepeso2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPesoObesidad3 As System.Windows.Forms.RadioButton

End Class
