<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBajaRegistro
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBajaRegistro))
        Me.gbCURP = New System.Windows.Forms.GroupBox()
        Me.txtCurp = New IxdeVio.TextValidator(Me.components)
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.gbAcciones = New System.Windows.Forms.GroupBox()
        Me.btnBaja = New System.Windows.Forms.Button()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.gbDatosNiño = New System.Windows.Forms.GroupBox()
        Me.lblSalaServer = New System.Windows.Forms.Label()
        Me.lblEstatusServer = New System.Windows.Forms.Label()
        Me.lblFecNacServer = New System.Windows.Forms.Label()
        Me.lblNombreServer = New System.Windows.Forms.Label()
        Me.lblSala = New System.Windows.Forms.Label()
        Me.lblEstatus = New System.Windows.Forms.Label()
        Me.lblFecNac = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.gbBajas = New System.Windows.Forms.GroupBox()
        Me.dgBajas = New System.Windows.Forms.DataGridView()
        Me.dFechaInscripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaBaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaReingreso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionTipoBaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionMotivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCveTipoBaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCveMotivoBaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sObservaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaBajaSINDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.iConsecutivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbRegistroBajas = New System.Windows.Forms.GroupBox()
        Me.txtConsecutivo = New System.Windows.Forms.TextBox()
        Me.gbTipoBaja = New System.Windows.Forms.GroupBox()
        Me.rbDefinitiva = New System.Windows.Forms.RadioButton()
        Me.rbTemporal = New System.Windows.Forms.RadioButton()
        Me.cbMotivoBaja = New System.Windows.Forms.ComboBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.lblFechaRegistro = New System.Windows.Forms.Label()
        Me.dtReingreso = New System.Windows.Forms.DateTimePicker()
        Me.dtBaja = New System.Windows.Forms.DateTimePicker()
        Me.txtNombreNino = New System.Windows.Forms.TextBox()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.lblMotivoBaja = New System.Windows.Forms.Label()
        Me.lblFechaBaja = New System.Windows.Forms.Label()
        Me.lblNombreNino2 = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.gbCURP.SuspendLayout()
        Me.gbAcciones.SuspendLayout()
        Me.gbDatosNiño.SuspendLayout()
        Me.gbBajas.SuspendLayout()
        CType(Me.dgBajas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbRegistroBajas.SuspendLayout()
        Me.gbTipoBaja.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbCURP
        '
        Me.gbCURP.Controls.Add(Me.txtCurp)
        Me.gbCURP.Controls.Add(Me.btnBuscar)
        Me.gbCURP.Location = New System.Drawing.Point(12, 12)
        Me.gbCURP.Name = "gbCURP"
        Me.gbCURP.Size = New System.Drawing.Size(220, 52)
        Me.gbCURP.TabIndex = 0
        Me.gbCURP.TabStop = False
        Me.gbCURP.Text = "CURP"
        '
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Enabled = False
        Me.txtCurp.Location = New System.Drawing.Point(9, 20)
        Me.txtCurp.MaskSize = 100
        Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtCurp.MaxLength = 18
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Pattern = Nothing
        Me.txtCurp.Requerido = True
        Me.txtCurp.Size = New System.Drawing.Size(165, 20)
        Me.txtCurp.TabIndex = 0
        Me.txtCurp.UpperCase = "True"
        '
        'btnBuscar
        '
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(180, 16)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(30, 23)
        Me.btnBuscar.TabIndex = 1
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'gbAcciones
        '
        Me.gbAcciones.Controls.Add(Me.btnBaja)
        Me.gbAcciones.Controls.Add(Me.btnEliminar)
        Me.gbAcciones.Controls.Add(Me.btnModificar)
        Me.gbAcciones.Controls.Add(Me.btnConsultar)
        Me.gbAcciones.Location = New System.Drawing.Point(245, 13)
        Me.gbAcciones.Name = "gbAcciones"
        Me.gbAcciones.Size = New System.Drawing.Size(390, 52)
        Me.gbAcciones.TabIndex = 1
        Me.gbAcciones.TabStop = False
        Me.gbAcciones.Text = "Acción"
        '
        'btnBaja
        '
        Me.btnBaja.Location = New System.Drawing.Point(205, 16)
        Me.btnBaja.Name = "btnBaja"
        Me.btnBaja.Size = New System.Drawing.Size(75, 23)
        Me.btnBaja.TabIndex = 2
        Me.btnBaja.Text = "Baja"
        Me.btnBaja.UseVisualStyleBackColor = True
        '
        'btnEliminar
        '
        Me.btnEliminar.Location = New System.Drawing.Point(296, 16)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(75, 23)
        Me.btnEliminar.TabIndex = 3
        Me.btnEliminar.Text = "Eliminar"
        Me.btnEliminar.UseVisualStyleBackColor = True
        Me.btnEliminar.Visible = False
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(109, 16)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 1
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(19, 16)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(75, 23)
        Me.btnConsultar.TabIndex = 0
        Me.btnConsultar.Text = "Consultar"
        Me.btnConsultar.UseVisualStyleBackColor = True
        Me.btnConsultar.Visible = False
        '
        'gbDatosNiño
        '
        Me.gbDatosNiño.Controls.Add(Me.lblSalaServer)
        Me.gbDatosNiño.Controls.Add(Me.lblEstatusServer)
        Me.gbDatosNiño.Controls.Add(Me.lblFecNacServer)
        Me.gbDatosNiño.Controls.Add(Me.lblNombreServer)
        Me.gbDatosNiño.Controls.Add(Me.lblSala)
        Me.gbDatosNiño.Controls.Add(Me.lblEstatus)
        Me.gbDatosNiño.Controls.Add(Me.lblFecNac)
        Me.gbDatosNiño.Controls.Add(Me.lblNombre)
        Me.gbDatosNiño.Location = New System.Drawing.Point(12, 71)
        Me.gbDatosNiño.Name = "gbDatosNiño"
        Me.gbDatosNiño.Size = New System.Drawing.Size(624, 72)
        Me.gbDatosNiño.TabIndex = 2
        Me.gbDatosNiño.TabStop = False
        Me.gbDatosNiño.Text = "Datos del Niño"
        '
        'lblSalaServer
        '
        Me.lblSalaServer.AutoSize = True
        Me.lblSalaServer.Location = New System.Drawing.Point(422, 50)
        Me.lblSalaServer.Name = "lblSalaServer"
        Me.lblSalaServer.Size = New System.Drawing.Size(0, 13)
        Me.lblSalaServer.TabIndex = 7
        '
        'lblEstatusServer
        '
        Me.lblEstatusServer.AutoSize = True
        Me.lblEstatusServer.Location = New System.Drawing.Point(422, 16)
        Me.lblEstatusServer.Name = "lblEstatusServer"
        Me.lblEstatusServer.Size = New System.Drawing.Size(0, 13)
        Me.lblEstatusServer.TabIndex = 3
        '
        'lblFecNacServer
        '
        Me.lblFecNacServer.AutoSize = True
        Me.lblFecNacServer.Location = New System.Drawing.Point(109, 50)
        Me.lblFecNacServer.Name = "lblFecNacServer"
        Me.lblFecNacServer.Size = New System.Drawing.Size(0, 13)
        Me.lblFecNacServer.TabIndex = 5
        '
        'lblNombreServer
        '
        Me.lblNombreServer.AutoSize = True
        Me.lblNombreServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreServer.Location = New System.Drawing.Point(63, 20)
        Me.lblNombreServer.Name = "lblNombreServer"
        Me.lblNombreServer.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreServer.TabIndex = 1
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(369, 50)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Size = New System.Drawing.Size(31, 13)
        Me.lblSala.TabIndex = 6
        Me.lblSala.Text = "Sala:"
        '
        'lblEstatus
        '
        Me.lblEstatus.AutoSize = True
        Me.lblEstatus.Location = New System.Drawing.Point(369, 16)
        Me.lblEstatus.Name = "lblEstatus"
        Me.lblEstatus.Size = New System.Drawing.Size(45, 13)
        Me.lblEstatus.TabIndex = 2
        Me.lblEstatus.Text = "Estatus:"
        '
        'lblFecNac
        '
        Me.lblFecNac.AutoSize = True
        Me.lblFecNac.Location = New System.Drawing.Point(6, 51)
        Me.lblFecNac.Name = "lblFecNac"
        Me.lblFecNac.Size = New System.Drawing.Size(96, 13)
        Me.lblFecNac.TabIndex = 4
        Me.lblFecNac.Text = "Fecha Nacimiento:"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(7, 20)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre:"
        '
        'gbBajas
        '
        Me.gbBajas.Controls.Add(Me.dgBajas)
        Me.gbBajas.Location = New System.Drawing.Point(12, 149)
        Me.gbBajas.Name = "gbBajas"
        Me.gbBajas.Size = New System.Drawing.Size(624, 174)
        Me.gbBajas.TabIndex = 3
        Me.gbBajas.TabStop = False
        Me.gbBajas.Text = "Bajas"
        '
        'dgBajas
        '
        Me.dgBajas.AllowUserToResizeRows = False
        Me.dgBajas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgBajas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dFechaInscripcion, Me.sDescripcionSala, Me.dFechaBaja, Me.dFechaReingreso, Me.sDescripcionTipoBaja, Me.sDescripcionMotivo, Me.sCveTipoBaja, Me.sCveMotivoBaja, Me.sObservaciones, Me.dFechaBajaSINDO, Me.iConsecutivo})
        Me.dgBajas.Location = New System.Drawing.Point(6, 19)
        Me.dgBajas.Name = "dgBajas"
        Me.dgBajas.ReadOnly = True
        Me.dgBajas.Size = New System.Drawing.Size(612, 149)
        Me.dgBajas.TabIndex = 0
        '
        'dFechaInscripcion
        '
        Me.dFechaInscripcion.HeaderText = "Fecha Inscripción"
        Me.dFechaInscripcion.Name = "dFechaInscripcion"
        Me.dFechaInscripcion.ReadOnly = True
        '
        'sDescripcionSala
        '
        Me.sDescripcionSala.HeaderText = "Sala"
        Me.sDescripcionSala.Name = "sDescripcionSala"
        Me.sDescripcionSala.ReadOnly = True
        '
        'dFechaBaja
        '
        Me.dFechaBaja.HeaderText = "Fecha Baja"
        Me.dFechaBaja.Name = "dFechaBaja"
        Me.dFechaBaja.ReadOnly = True
        '
        'dFechaReingreso
        '
        Me.dFechaReingreso.HeaderText = "Fecha Reingreso"
        Me.dFechaReingreso.Name = "dFechaReingreso"
        Me.dFechaReingreso.ReadOnly = True
        '
        'sDescripcionTipoBaja
        '
        Me.sDescripcionTipoBaja.HeaderText = "Tipo Baja"
        Me.sDescripcionTipoBaja.Name = "sDescripcionTipoBaja"
        Me.sDescripcionTipoBaja.ReadOnly = True
        '
        'sDescripcionMotivo
        '
        Me.sDescripcionMotivo.HeaderText = "Motivo"
        Me.sDescripcionMotivo.Name = "sDescripcionMotivo"
        Me.sDescripcionMotivo.ReadOnly = True
        '
        'sCveTipoBaja
        '
        Me.sCveTipoBaja.HeaderText = "Cve Tipo Baja"
        Me.sCveTipoBaja.Name = "sCveTipoBaja"
        Me.sCveTipoBaja.ReadOnly = True
        '
        'sCveMotivoBaja
        '
        Me.sCveMotivoBaja.HeaderText = "Cve Motivo Baja"
        Me.sCveMotivoBaja.Name = "sCveMotivoBaja"
        Me.sCveMotivoBaja.ReadOnly = True
        '
        'sObservaciones
        '
        Me.sObservaciones.HeaderText = "Observaciones"
        Me.sObservaciones.Name = "sObservaciones"
        Me.sObservaciones.ReadOnly = True
        '
        'dFechaBajaSINDO
        '
        Me.dFechaBajaSINDO.HeaderText = "Fecha Baja SINDO"
        Me.dFechaBajaSINDO.Name = "dFechaBajaSINDO"
        Me.dFechaBajaSINDO.ReadOnly = True
        '
        'iConsecutivo
        '
        Me.iConsecutivo.HeaderText = "Consecutivo"
        Me.iConsecutivo.Name = "iConsecutivo"
        Me.iConsecutivo.ReadOnly = True
        '
        'gbRegistroBajas
        '
        Me.gbRegistroBajas.Controls.Add(Me.txtConsecutivo)
        Me.gbRegistroBajas.Controls.Add(Me.gbTipoBaja)
        Me.gbRegistroBajas.Controls.Add(Me.cbMotivoBaja)
        Me.gbRegistroBajas.Controls.Add(Me.txtObservaciones)
        Me.gbRegistroBajas.Controls.Add(Me.lblFechaRegistro)
        Me.gbRegistroBajas.Controls.Add(Me.dtReingreso)
        Me.gbRegistroBajas.Controls.Add(Me.dtBaja)
        Me.gbRegistroBajas.Controls.Add(Me.txtNombreNino)
        Me.gbRegistroBajas.Controls.Add(Me.lblObservaciones)
        Me.gbRegistroBajas.Controls.Add(Me.lblMotivoBaja)
        Me.gbRegistroBajas.Controls.Add(Me.lblFechaBaja)
        Me.gbRegistroBajas.Controls.Add(Me.lblNombreNino2)
        Me.gbRegistroBajas.Location = New System.Drawing.Point(12, 329)
        Me.gbRegistroBajas.Name = "gbRegistroBajas"
        Me.gbRegistroBajas.Size = New System.Drawing.Size(624, 139)
        Me.gbRegistroBajas.TabIndex = 4
        Me.gbRegistroBajas.TabStop = False
        Me.gbRegistroBajas.Text = "Registro de Bajas"
        '
        'txtConsecutivo
        '
        Me.txtConsecutivo.Location = New System.Drawing.Point(459, 17)
        Me.txtConsecutivo.Name = "txtConsecutivo"
        Me.txtConsecutivo.Size = New System.Drawing.Size(10, 20)
        Me.txtConsecutivo.TabIndex = 2
        Me.txtConsecutivo.Visible = False
        '
        'gbTipoBaja
        '
        Me.gbTipoBaja.Controls.Add(Me.rbDefinitiva)
        Me.gbTipoBaja.Controls.Add(Me.rbTemporal)
        Me.gbTipoBaja.Location = New System.Drawing.Point(510, 17)
        Me.gbTipoBaja.Name = "gbTipoBaja"
        Me.gbTipoBaja.Size = New System.Drawing.Size(94, 68)
        Me.gbTipoBaja.TabIndex = 7
        Me.gbTipoBaja.TabStop = False
        Me.gbTipoBaja.Text = "TipoBaja"
        Me.gbTipoBaja.Visible = False
        '
        'rbDefinitiva
        '
        Me.rbDefinitiva.AutoSize = True
        Me.rbDefinitiva.Location = New System.Drawing.Point(7, 44)
        Me.rbDefinitiva.Name = "rbDefinitiva"
        Me.rbDefinitiva.Size = New System.Drawing.Size(69, 17)
        Me.rbDefinitiva.TabIndex = 1
        Me.rbDefinitiva.TabStop = True
        Me.rbDefinitiva.Text = "Definitiva"
        Me.rbDefinitiva.UseVisualStyleBackColor = True
        '
        'rbTemporal
        '
        Me.rbTemporal.AutoSize = True
        Me.rbTemporal.Location = New System.Drawing.Point(7, 20)
        Me.rbTemporal.Name = "rbTemporal"
        Me.rbTemporal.Size = New System.Drawing.Size(69, 17)
        Me.rbTemporal.TabIndex = 0
        Me.rbTemporal.TabStop = True
        Me.rbTemporal.Text = "Temporal"
        Me.rbTemporal.UseVisualStyleBackColor = True
        '
        'cbMotivoBaja
        '
        Me.cbMotivoBaja.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMotivoBaja.FormattingEnabled = True
        Me.cbMotivoBaja.Location = New System.Drawing.Point(110, 73)
        Me.cbMotivoBaja.Name = "cbMotivoBaja"
        Me.cbMotivoBaja.Size = New System.Drawing.Size(226, 21)
        Me.cbMotivoBaja.TabIndex = 9
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(110, 102)
        Me.txtObservaciones.MaxLength = 100
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(423, 20)
        Me.txtObservaciones.TabIndex = 11
        '
        'lblFechaRegistro
        '
        Me.lblFechaRegistro.AutoSize = True
        Me.lblFechaRegistro.Location = New System.Drawing.Point(233, 48)
        Me.lblFechaRegistro.Name = "lblFechaRegistro"
        Me.lblFechaRegistro.Size = New System.Drawing.Size(106, 13)
        Me.lblFechaRegistro.TabIndex = 5
        Me.lblFechaRegistro.Text = "Fecha de Reingreso:"
        Me.lblFechaRegistro.Visible = False
        '
        'dtReingreso
        '
        Me.dtReingreso.CustomFormat = "dd/MM/yyyy"
        Me.dtReingreso.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtReingreso.Location = New System.Drawing.Point(342, 43)
        Me.dtReingreso.Name = "dtReingreso"
        Me.dtReingreso.Size = New System.Drawing.Size(95, 20)
        Me.dtReingreso.TabIndex = 6
        Me.dtReingreso.Visible = False
        '
        'dtBaja
        '
        Me.dtBaja.CustomFormat = "dd/MM/yyyy"
        Me.dtBaja.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtBaja.Location = New System.Drawing.Point(110, 44)
        Me.dtBaja.Name = "dtBaja"
        Me.dtBaja.Size = New System.Drawing.Size(100, 20)
        Me.dtBaja.TabIndex = 4
        '
        'txtNombreNino
        '
        Me.txtNombreNino.Location = New System.Drawing.Point(111, 17)
        Me.txtNombreNino.Name = "txtNombreNino"
        Me.txtNombreNino.Size = New System.Drawing.Size(341, 20)
        Me.txtNombreNino.TabIndex = 1
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(13, 105)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(81, 13)
        Me.lblObservaciones.TabIndex = 10
        Me.lblObservaciones.Text = "Observaciones:"
        '
        'lblMotivoBaja
        '
        Me.lblMotivoBaja.AutoSize = True
        Me.lblMotivoBaja.Location = New System.Drawing.Point(13, 76)
        Me.lblMotivoBaja.Name = "lblMotivoBaja"
        Me.lblMotivoBaja.Size = New System.Drawing.Size(81, 13)
        Me.lblMotivoBaja.TabIndex = 8
        Me.lblMotivoBaja.Text = "Motivo de Baja:"
        '
        'lblFechaBaja
        '
        Me.lblFechaBaja.AutoSize = True
        Me.lblFechaBaja.Location = New System.Drawing.Point(13, 48)
        Me.lblFechaBaja.Name = "lblFechaBaja"
        Me.lblFechaBaja.Size = New System.Drawing.Size(79, 13)
        Me.lblFechaBaja.TabIndex = 3
        Me.lblFechaBaja.Text = "Fecha de Baja:"
        '
        'lblNombreNino2
        '
        Me.lblNombreNino2.AutoSize = True
        Me.lblNombreNino2.Location = New System.Drawing.Point(10, 20)
        Me.lblNombreNino2.Name = "lblNombreNino2"
        Me.lblNombreNino2.Size = New System.Drawing.Size(89, 13)
        Me.lblNombreNino2.TabIndex = 0
        Me.lblNombreNino2.Text = "Nombre del Niño:"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(560, 474)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 7
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(479, 474)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(75, 23)
        Me.btnLimpiar.TabIndex = 6
        Me.btnLimpiar.Text = "Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(398, 474)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'frmBajaRegistro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(648, 509)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.gbRegistroBajas)
        Me.Controls.Add(Me.gbBajas)
        Me.Controls.Add(Me.gbDatosNiño)
        Me.Controls.Add(Me.gbAcciones)
        Me.Controls.Add(Me.gbCURP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBajaRegistro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registro de Bajas"
        Me.gbCURP.ResumeLayout(False)
        Me.gbCURP.PerformLayout()
        Me.gbAcciones.ResumeLayout(False)
        Me.gbDatosNiño.ResumeLayout(False)
        Me.gbDatosNiño.PerformLayout()
        Me.gbBajas.ResumeLayout(False)
        CType(Me.dgBajas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbRegistroBajas.ResumeLayout(False)
        Me.gbRegistroBajas.PerformLayout()
        Me.gbTipoBaja.ResumeLayout(False)
        Me.gbTipoBaja.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbCURP As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents gbAcciones As System.Windows.Forms.GroupBox
    Friend WithEvents btnBaja As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents gbDatosNiño As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombreServer As System.Windows.Forms.Label
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents lblEstatus As System.Windows.Forms.Label
    Friend WithEvents lblFecNac As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents gbBajas As System.Windows.Forms.GroupBox
    Friend WithEvents dgBajas As System.Windows.Forms.DataGridView
    Friend WithEvents gbRegistroBajas As System.Windows.Forms.GroupBox
    Friend WithEvents cbMotivoBaja As System.Windows.Forms.ComboBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents lblFechaRegistro As System.Windows.Forms.Label
    Friend WithEvents dtReingreso As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtBaja As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtNombreNino As System.Windows.Forms.TextBox
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents lblMotivoBaja As System.Windows.Forms.Label
    Friend WithEvents lblFechaBaja As System.Windows.Forms.Label
    Friend WithEvents lblNombreNino2 As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents gbTipoBaja As System.Windows.Forms.GroupBox
    Friend WithEvents rbDefinitiva As System.Windows.Forms.RadioButton
    Friend WithEvents rbTemporal As System.Windows.Forms.RadioButton
    Friend WithEvents lblFecNacServer As System.Windows.Forms.Label
    Friend WithEvents lblSalaServer As System.Windows.Forms.Label
    Friend WithEvents lblEstatusServer As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivo As System.Windows.Forms.TextBox
    Friend WithEvents dFechaInscripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaBaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaReingreso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionTipoBaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionMotivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCveTipoBaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCveMotivoBaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sObservaciones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaBajaSINDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents iConsecutivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtCurp As IxdeVio.TextValidator
End Class
