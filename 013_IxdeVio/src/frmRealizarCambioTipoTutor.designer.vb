<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRealizarCambioTipoTutor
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
        Me.components = New System.ComponentModel.Container()
        Me.gbxDatosNino = New System.Windows.Forms.GroupBox()
        Me.lblDNMostrarFolio = New System.Windows.Forms.Label()
        Me.lblDNMostrarSalaAtencion = New System.Windows.Forms.Label()
        Me.lblDNMostrarFechaInscripcion = New System.Windows.Forms.Label()
        Me.lblDNMostrarCurp = New System.Windows.Forms.Label()
        Me.lblDNMostrarNombre = New System.Windows.Forms.Label()
        Me.lblDNFolio = New System.Windows.Forms.Label()
        Me.lblDNSalaAtencion = New System.Windows.Forms.Label()
        Me.lblDNFechaInscripcion = New System.Windows.Forms.Label()
        Me.lblDNCurp = New System.Windows.Forms.Label()
        Me.lblDNNombre = New System.Windows.Forms.Label()
        Me.gbxDatosTutor = New System.Windows.Forms.GroupBox()
        Me.lblDTMostrarTipoTutor = New System.Windows.Forms.Label()
        Me.lblDTMostrarCurp = New System.Windows.Forms.Label()
        Me.lblDTMostrarNombre = New System.Windows.Forms.Label()
        Me.lblDTTipoTutor = New System.Windows.Forms.Label()
        Me.lblDTCurp = New System.Windows.Forms.Label()
        Me.lblDTNombre = New System.Windows.Forms.Label()
        Me.gbxDatosRequeridos = New System.Windows.Forms.GroupBox()
        Me.txtDRRazonSocial = New IxdeVio.TextValidator(Me.components)
        Me.txtDRRegistroPatronal = New IxdeVio.TextValidator(Me.components)
        Me.txtDRMatricula = New IxdeVio.TextValidator(Me.components)
        Me.txtDRNss = New IxdeVio.TextValidator(Me.components)
        Me.lblDRRazonSocial = New System.Windows.Forms.Label()
        Me.lblDRRegistroPatronal = New System.Windows.Forms.Label()
        Me.lblDRMatricula = New System.Windows.Forms.Label()
        Me.lblDRNss = New System.Windows.Forms.Label()
        Me.lblDRNuevoTipoTutor = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.lblDRMostrarNuevoTipoTutor = New System.Windows.Forms.Label()
        Me.gbxDatosNino.SuspendLayout()
        Me.gbxDatosTutor.SuspendLayout()
        Me.gbxDatosRequeridos.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxDatosNino
        '
        Me.gbxDatosNino.Controls.Add(Me.lblDNMostrarFolio)
        Me.gbxDatosNino.Controls.Add(Me.lblDNMostrarSalaAtencion)
        Me.gbxDatosNino.Controls.Add(Me.lblDNMostrarFechaInscripcion)
        Me.gbxDatosNino.Controls.Add(Me.lblDNMostrarCurp)
        Me.gbxDatosNino.Controls.Add(Me.lblDNMostrarNombre)
        Me.gbxDatosNino.Controls.Add(Me.lblDNFolio)
        Me.gbxDatosNino.Controls.Add(Me.lblDNSalaAtencion)
        Me.gbxDatosNino.Controls.Add(Me.lblDNFechaInscripcion)
        Me.gbxDatosNino.Controls.Add(Me.lblDNCurp)
        Me.gbxDatosNino.Controls.Add(Me.lblDNNombre)
        Me.gbxDatosNino.Location = New System.Drawing.Point(12, 12)
        Me.gbxDatosNino.Name = "gbxDatosNino"
        Me.gbxDatosNino.Size = New System.Drawing.Size(378, 167)
        Me.gbxDatosNino.TabIndex = 0
        Me.gbxDatosNino.TabStop = False
        Me.gbxDatosNino.Text = "Datos del Niño"
        '
        'lblDNMostrarFolio
        '
        Me.lblDNMostrarFolio.AutoSize = True
        Me.lblDNMostrarFolio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDNMostrarFolio.Location = New System.Drawing.Point(136, 143)
        Me.lblDNMostrarFolio.Name = "lblDNMostrarFolio"
        Me.lblDNMostrarFolio.Size = New System.Drawing.Size(175, 13)
        Me.lblDNMostrarFolio.TabIndex = 9
        Me.lblDNMostrarFolio.Text = "------------------------------------------"
        '
        'lblDNMostrarSalaAtencion
        '
        Me.lblDNMostrarSalaAtencion.AutoSize = True
        Me.lblDNMostrarSalaAtencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDNMostrarSalaAtencion.Location = New System.Drawing.Point(136, 115)
        Me.lblDNMostrarSalaAtencion.Name = "lblDNMostrarSalaAtencion"
        Me.lblDNMostrarSalaAtencion.Size = New System.Drawing.Size(175, 13)
        Me.lblDNMostrarSalaAtencion.TabIndex = 8
        Me.lblDNMostrarSalaAtencion.Text = "------------------------------------------"
        '
        'lblDNMostrarFechaInscripcion
        '
        Me.lblDNMostrarFechaInscripcion.AutoSize = True
        Me.lblDNMostrarFechaInscripcion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDNMostrarFechaInscripcion.Location = New System.Drawing.Point(136, 87)
        Me.lblDNMostrarFechaInscripcion.Name = "lblDNMostrarFechaInscripcion"
        Me.lblDNMostrarFechaInscripcion.Size = New System.Drawing.Size(175, 13)
        Me.lblDNMostrarFechaInscripcion.TabIndex = 7
        Me.lblDNMostrarFechaInscripcion.Text = "------------------------------------------"
        '
        'lblDNMostrarCurp
        '
        Me.lblDNMostrarCurp.AutoSize = True
        Me.lblDNMostrarCurp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDNMostrarCurp.Location = New System.Drawing.Point(136, 59)
        Me.lblDNMostrarCurp.Name = "lblDNMostrarCurp"
        Me.lblDNMostrarCurp.Size = New System.Drawing.Size(175, 13)
        Me.lblDNMostrarCurp.TabIndex = 6
        Me.lblDNMostrarCurp.Text = "------------------------------------------"
        '
        'lblDNMostrarNombre
        '
        Me.lblDNMostrarNombre.AutoSize = True
        Me.lblDNMostrarNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDNMostrarNombre.Location = New System.Drawing.Point(136, 30)
        Me.lblDNMostrarNombre.Name = "lblDNMostrarNombre"
        Me.lblDNMostrarNombre.Size = New System.Drawing.Size(175, 13)
        Me.lblDNMostrarNombre.TabIndex = 5
        Me.lblDNMostrarNombre.Text = "------------------------------------------"
        '
        'lblDNFolio
        '
        Me.lblDNFolio.AutoSize = True
        Me.lblDNFolio.Location = New System.Drawing.Point(19, 143)
        Me.lblDNFolio.Name = "lblDNFolio"
        Me.lblDNFolio.Size = New System.Drawing.Size(32, 13)
        Me.lblDNFolio.TabIndex = 4
        Me.lblDNFolio.Text = "Folio:"
        '
        'lblDNSalaAtencion
        '
        Me.lblDNSalaAtencion.AutoSize = True
        Me.lblDNSalaAtencion.Location = New System.Drawing.Point(16, 115)
        Me.lblDNSalaAtencion.Name = "lblDNSalaAtencion"
        Me.lblDNSalaAtencion.Size = New System.Drawing.Size(91, 13)
        Me.lblDNSalaAtencion.TabIndex = 3
        Me.lblDNSalaAtencion.Text = "Sala de Atención:"
        '
        'lblDNFechaInscripcion
        '
        Me.lblDNFechaInscripcion.AutoSize = True
        Me.lblDNFechaInscripcion.Location = New System.Drawing.Point(16, 87)
        Me.lblDNFechaInscripcion.Name = "lblDNFechaInscripcion"
        Me.lblDNFechaInscripcion.Size = New System.Drawing.Size(109, 13)
        Me.lblDNFechaInscripcion.TabIndex = 2
        Me.lblDNFechaInscripcion.Text = "Fecha de Inscripción:"
        '
        'lblDNCurp
        '
        Me.lblDNCurp.AutoSize = True
        Me.lblDNCurp.Location = New System.Drawing.Point(16, 59)
        Me.lblDNCurp.Name = "lblDNCurp"
        Me.lblDNCurp.Size = New System.Drawing.Size(40, 13)
        Me.lblDNCurp.TabIndex = 1
        Me.lblDNCurp.Text = "CURP:"
        '
        'lblDNNombre
        '
        Me.lblDNNombre.AutoSize = True
        Me.lblDNNombre.Location = New System.Drawing.Point(16, 30)
        Me.lblDNNombre.Name = "lblDNNombre"
        Me.lblDNNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblDNNombre.TabIndex = 0
        Me.lblDNNombre.Text = "Nombre:"
        '
        'gbxDatosTutor
        '
        Me.gbxDatosTutor.Controls.Add(Me.lblDTMostrarTipoTutor)
        Me.gbxDatosTutor.Controls.Add(Me.lblDTMostrarCurp)
        Me.gbxDatosTutor.Controls.Add(Me.lblDTMostrarNombre)
        Me.gbxDatosTutor.Controls.Add(Me.lblDTTipoTutor)
        Me.gbxDatosTutor.Controls.Add(Me.lblDTCurp)
        Me.gbxDatosTutor.Controls.Add(Me.lblDTNombre)
        Me.gbxDatosTutor.Location = New System.Drawing.Point(416, 12)
        Me.gbxDatosTutor.Name = "gbxDatosTutor"
        Me.gbxDatosTutor.Size = New System.Drawing.Size(378, 167)
        Me.gbxDatosTutor.TabIndex = 1
        Me.gbxDatosTutor.TabStop = False
        Me.gbxDatosTutor.Text = "Datos del Tutor"
        '
        'lblDTMostrarTipoTutor
        '
        Me.lblDTMostrarTipoTutor.AutoSize = True
        Me.lblDTMostrarTipoTutor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDTMostrarTipoTutor.Location = New System.Drawing.Point(119, 87)
        Me.lblDTMostrarTipoTutor.Name = "lblDTMostrarTipoTutor"
        Me.lblDTMostrarTipoTutor.Size = New System.Drawing.Size(175, 13)
        Me.lblDTMostrarTipoTutor.TabIndex = 12
        Me.lblDTMostrarTipoTutor.Text = "------------------------------------------"
        '
        'lblDTMostrarCurp
        '
        Me.lblDTMostrarCurp.AutoSize = True
        Me.lblDTMostrarCurp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDTMostrarCurp.Location = New System.Drawing.Point(119, 59)
        Me.lblDTMostrarCurp.Name = "lblDTMostrarCurp"
        Me.lblDTMostrarCurp.Size = New System.Drawing.Size(175, 13)
        Me.lblDTMostrarCurp.TabIndex = 11
        Me.lblDTMostrarCurp.Text = "------------------------------------------"
        '
        'lblDTMostrarNombre
        '
        Me.lblDTMostrarNombre.AutoSize = True
        Me.lblDTMostrarNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDTMostrarNombre.Location = New System.Drawing.Point(119, 30)
        Me.lblDTMostrarNombre.Name = "lblDTMostrarNombre"
        Me.lblDTMostrarNombre.Size = New System.Drawing.Size(175, 13)
        Me.lblDTMostrarNombre.TabIndex = 10
        Me.lblDTMostrarNombre.Text = "------------------------------------------"
        '
        'lblDTTipoTutor
        '
        Me.lblDTTipoTutor.AutoSize = True
        Me.lblDTTipoTutor.Location = New System.Drawing.Point(26, 86)
        Me.lblDTTipoTutor.Name = "lblDTTipoTutor"
        Me.lblDTTipoTutor.Size = New System.Drawing.Size(74, 13)
        Me.lblDTTipoTutor.TabIndex = 2
        Me.lblDTTipoTutor.Text = "Tipo de Tutor:"
        '
        'lblDTCurp
        '
        Me.lblDTCurp.AutoSize = True
        Me.lblDTCurp.Location = New System.Drawing.Point(26, 58)
        Me.lblDTCurp.Name = "lblDTCurp"
        Me.lblDTCurp.Size = New System.Drawing.Size(40, 13)
        Me.lblDTCurp.TabIndex = 1
        Me.lblDTCurp.Text = "CURP:"
        '
        'lblDTNombre
        '
        Me.lblDTNombre.AutoSize = True
        Me.lblDTNombre.Location = New System.Drawing.Point(23, 30)
        Me.lblDTNombre.Name = "lblDTNombre"
        Me.lblDTNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblDTNombre.TabIndex = 0
        Me.lblDTNombre.Text = "Nombre:"
        '
        'gbxDatosRequeridos
        '
        Me.gbxDatosRequeridos.Controls.Add(Me.lblDRMostrarNuevoTipoTutor)
        Me.gbxDatosRequeridos.Controls.Add(Me.txtDRRazonSocial)
        Me.gbxDatosRequeridos.Controls.Add(Me.txtDRRegistroPatronal)
        Me.gbxDatosRequeridos.Controls.Add(Me.txtDRMatricula)
        Me.gbxDatosRequeridos.Controls.Add(Me.txtDRNss)
        Me.gbxDatosRequeridos.Controls.Add(Me.lblDRRazonSocial)
        Me.gbxDatosRequeridos.Controls.Add(Me.lblDRRegistroPatronal)
        Me.gbxDatosRequeridos.Controls.Add(Me.lblDRMatricula)
        Me.gbxDatosRequeridos.Controls.Add(Me.lblDRNss)
        Me.gbxDatosRequeridos.Controls.Add(Me.lblDRNuevoTipoTutor)
        Me.gbxDatosRequeridos.Location = New System.Drawing.Point(12, 185)
        Me.gbxDatosRequeridos.Name = "gbxDatosRequeridos"
        Me.gbxDatosRequeridos.Size = New System.Drawing.Size(782, 167)
        Me.gbxDatosRequeridos.TabIndex = 2
        Me.gbxDatosRequeridos.TabStop = False
        Me.gbxDatosRequeridos.Text = "Datos Requeridos"
        '
        'txtDRRazonSocial
        '
        Me.txtDRRazonSocial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDRRazonSocial.Location = New System.Drawing.Point(404, 127)
        Me.txtDRRazonSocial.MaskSize = 80
        Me.txtDRRazonSocial.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtDRRazonSocial.Name = "txtDRRazonSocial"
        Me.txtDRRazonSocial.Pattern = Nothing
        Me.txtDRRazonSocial.Requerido = True
        Me.txtDRRazonSocial.Size = New System.Drawing.Size(265, 20)
        Me.txtDRRazonSocial.TabIndex = 8
        Me.txtDRRazonSocial.UpperCase = "True"
        '
        'txtDRRegistroPatronal
        '
        Me.txtDRRegistroPatronal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDRRegistroPatronal.Location = New System.Drawing.Point(404, 99)
        Me.txtDRRegistroPatronal.MaskSize = 11
        Me.txtDRRegistroPatronal.MaskType = IxdeVio.TextValidator.Types.NRP
        Me.txtDRRegistroPatronal.Name = "txtDRRegistroPatronal"
        Me.txtDRRegistroPatronal.Pattern = Nothing
        Me.txtDRRegistroPatronal.Requerido = True
        Me.txtDRRegistroPatronal.Size = New System.Drawing.Size(138, 20)
        Me.txtDRRegistroPatronal.TabIndex = 7
        Me.txtDRRegistroPatronal.UpperCase = "True"
        '
        'txtDRMatricula
        '
        Me.txtDRMatricula.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDRMatricula.Location = New System.Drawing.Point(404, 71)
        Me.txtDRMatricula.MaskSize = 11
        Me.txtDRMatricula.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtDRMatricula.Name = "txtDRMatricula"
        Me.txtDRMatricula.Pattern = Nothing
        Me.txtDRMatricula.Requerido = False
        Me.txtDRMatricula.Size = New System.Drawing.Size(138, 20)
        Me.txtDRMatricula.TabIndex = 6
        Me.txtDRMatricula.UpperCase = "True"
        '
        'txtDRNss
        '
        Me.txtDRNss.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDRNss.Location = New System.Drawing.Point(404, 42)
        Me.txtDRNss.MaskSize = 11
        Me.txtDRNss.MaskType = IxdeVio.TextValidator.Types.SSN
        Me.txtDRNss.Name = "txtDRNss"
        Me.txtDRNss.Pattern = Nothing
        Me.txtDRNss.Requerido = True
        Me.txtDRNss.Size = New System.Drawing.Size(138, 20)
        Me.txtDRNss.TabIndex = 5
        Me.txtDRNss.UpperCase = "True"
        '
        'lblDRRazonSocial
        '
        Me.lblDRRazonSocial.AutoSize = True
        Me.lblDRRazonSocial.Location = New System.Drawing.Point(272, 129)
        Me.lblDRRazonSocial.Name = "lblDRRazonSocial"
        Me.lblDRRazonSocial.Size = New System.Drawing.Size(73, 13)
        Me.lblDRRazonSocial.TabIndex = 4
        Me.lblDRRazonSocial.Text = "Razón Social:"
        '
        'lblDRRegistroPatronal
        '
        Me.lblDRRegistroPatronal.AutoSize = True
        Me.lblDRRegistroPatronal.Location = New System.Drawing.Point(272, 101)
        Me.lblDRRegistroPatronal.Name = "lblDRRegistroPatronal"
        Me.lblDRRegistroPatronal.Size = New System.Drawing.Size(88, 13)
        Me.lblDRRegistroPatronal.TabIndex = 3
        Me.lblDRRegistroPatronal.Text = "RegistroPatronal:"
        '
        'lblDRMatricula
        '
        Me.lblDRMatricula.AutoSize = True
        Me.lblDRMatricula.Location = New System.Drawing.Point(272, 73)
        Me.lblDRMatricula.Name = "lblDRMatricula"
        Me.lblDRMatricula.Size = New System.Drawing.Size(53, 13)
        Me.lblDRMatricula.TabIndex = 2
        Me.lblDRMatricula.Text = "Matricula:"
        '
        'lblDRNss
        '
        Me.lblDRNss.AutoSize = True
        Me.lblDRNss.Location = New System.Drawing.Point(272, 44)
        Me.lblDRNss.Name = "lblDRNss"
        Me.lblDRNss.Size = New System.Drawing.Size(32, 13)
        Me.lblDRNss.TabIndex = 1
        Me.lblDRNss.Text = "NSS:"
        '
        'lblDRNuevoTipoTutor
        '
        Me.lblDRNuevoTipoTutor.AutoSize = True
        Me.lblDRNuevoTipoTutor.Location = New System.Drawing.Point(272, 16)
        Me.lblDRNuevoTipoTutor.Name = "lblDRNuevoTipoTutor"
        Me.lblDRNuevoTipoTutor.Size = New System.Drawing.Size(109, 13)
        Me.lblDRNuevoTipoTutor.TabIndex = 0
        Me.lblDRNuevoTipoTutor.Text = "Nuevo Tipo de Tutor:"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(635, 358)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(719, 358)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'lblDRMostrarNuevoTipoTutor
        '
        Me.lblDRMostrarNuevoTipoTutor.AutoSize = True
        Me.lblDRMostrarNuevoTipoTutor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDRMostrarNuevoTipoTutor.Location = New System.Drawing.Point(401, 16)
        Me.lblDRMostrarNuevoTipoTutor.Name = "lblDRMostrarNuevoTipoTutor"
        Me.lblDRMostrarNuevoTipoTutor.Size = New System.Drawing.Size(175, 13)
        Me.lblDRMostrarNuevoTipoTutor.TabIndex = 10
        Me.lblDRMostrarNuevoTipoTutor.Text = "------------------------------------------"
        '
        'frmRealizarCambioTipoTutor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(816, 394)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbxDatosRequeridos)
        Me.Controls.Add(Me.gbxDatosTutor)
        Me.Controls.Add(Me.gbxDatosNino)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRealizarCambioTipoTutor"
        Me.ShowIcon = False
        Me.Text = "Realizar Cambio Tipo Tutor"
        Me.gbxDatosNino.ResumeLayout(False)
        Me.gbxDatosNino.PerformLayout()
        Me.gbxDatosTutor.ResumeLayout(False)
        Me.gbxDatosTutor.PerformLayout()
        Me.gbxDatosRequeridos.ResumeLayout(False)
        Me.gbxDatosRequeridos.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxDatosNino As System.Windows.Forms.GroupBox
    Friend WithEvents lblDNMostrarFolio As System.Windows.Forms.Label
    Friend WithEvents lblDNMostrarSalaAtencion As System.Windows.Forms.Label
    Friend WithEvents lblDNMostrarFechaInscripcion As System.Windows.Forms.Label
    Friend WithEvents lblDNMostrarCurp As System.Windows.Forms.Label
    Friend WithEvents lblDNMostrarNombre As System.Windows.Forms.Label
    Friend WithEvents lblDNFolio As System.Windows.Forms.Label
    Friend WithEvents lblDNSalaAtencion As System.Windows.Forms.Label
    Friend WithEvents lblDNFechaInscripcion As System.Windows.Forms.Label
    Friend WithEvents lblDNCurp As System.Windows.Forms.Label
    Friend WithEvents lblDNNombre As System.Windows.Forms.Label
    Friend WithEvents gbxDatosTutor As System.Windows.Forms.GroupBox
    Friend WithEvents lblDTMostrarTipoTutor As System.Windows.Forms.Label
    Friend WithEvents lblDTMostrarCurp As System.Windows.Forms.Label
    Friend WithEvents lblDTMostrarNombre As System.Windows.Forms.Label
    Friend WithEvents lblDTTipoTutor As System.Windows.Forms.Label
    Friend WithEvents lblDTCurp As System.Windows.Forms.Label
    Friend WithEvents lblDTNombre As System.Windows.Forms.Label
    Friend WithEvents gbxDatosRequeridos As System.Windows.Forms.GroupBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents txtDRRazonSocial As IxdeVio.TextValidator
    Friend WithEvents txtDRRegistroPatronal As IxdeVio.TextValidator
    Friend WithEvents txtDRMatricula As IxdeVio.TextValidator
    Friend WithEvents txtDRNss As IxdeVio.TextValidator
    Friend WithEvents lblDRRazonSocial As System.Windows.Forms.Label
    Friend WithEvents lblDRRegistroPatronal As System.Windows.Forms.Label
    Friend WithEvents lblDRMatricula As System.Windows.Forms.Label
    Friend WithEvents lblDRNss As System.Windows.Forms.Label
    Friend WithEvents lblDRNuevoTipoTutor As System.Windows.Forms.Label
    Friend WithEvents lblDRMostrarNuevoTipoTutor As System.Windows.Forms.Label
End Class
