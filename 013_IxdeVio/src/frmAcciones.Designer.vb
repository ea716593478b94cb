Partial Class frmAcciones
    Inherits IxdeVio.AbstractForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcciones))
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gbAcciones = New System.Windows.Forms.GroupBox()
        Me.btnCambioEstado = New System.Windows.Forms.Button()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnConsultar = New System.Windows.Forms.Button()
        Me.gbFolio = New System.Windows.Forms.GroupBox()
        Me.btnBuscaFolio = New System.Windows.Forms.Button()
        Me.txtFolio = New IxdeVio.TextValidator(Me.components)
        Me.lblNombreMenor = New System.Windows.Forms.Label()
        Me.tcAcciones = New System.Windows.Forms.TabControl()
        Me.tbSolicitudes = New System.Windows.Forms.TabPage()
        Me.gbSFechaSolicitud = New System.Windows.Forms.GroupBox()
        Me.pnSFechaInscripcion = New System.Windows.Forms.Panel()
        Me.dtSFechaPlatica = New System.Windows.Forms.DateTimePicker()
        Me.lblSFechaPlatica = New System.Windows.Forms.Label()
        Me.dtSFechaInscripcion = New System.Windows.Forms.DateTimePicker()
        Me.lblSFechaInscripcion = New System.Windows.Forms.Label()
        Me.pnSFechaLimite = New System.Windows.Forms.Panel()
        Me.dtSFechaLimite = New System.Windows.Forms.DateTimePicker()
        Me.lblSFechaLimite = New System.Windows.Forms.Label()
        Me.pnSFechaNotificacion = New System.Windows.Forms.Panel()
        Me.dtSFechaNotificacion = New System.Windows.Forms.DateTimePicker()
        Me.lblSFechaNotificacion = New System.Windows.Forms.Label()
        Me.gbSObservaciones = New System.Windows.Forms.GroupBox()
        Me.txtSObservaciones = New IxdeVio.TextValidator(Me.components)
        Me.lblSObservaciones = New System.Windows.Forms.Label()
        Me.txtSFechaEmision = New System.Windows.Forms.TextBox()
        Me.lblSFechaEmision = New System.Windows.Forms.Label()
        Me.gbDgvSSolicitudes = New System.Windows.Forms.GroupBox()
        Me.dgvSSolicitudes = New System.Windows.Forms.DataGridView()
        Me.sFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sFolioInternet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sAseguradoTipoTutor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCURPNIno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaInscripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaTramite = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaEmision = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sObservaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbNino = New System.Windows.Forms.TabPage()
        Me.lblPersonaAutorizoRevaloracion = New System.Windows.Forms.Label()
        Me.txtPersonaAutorizoRevaloracion = New IxdeVio.TextValidator(Me.components)
        Me.txtDiasRevaloracion = New IxdeVio.TextValidator(Me.components)
        Me.lblDiasRevaloracion = New System.Windows.Forms.Label()
        Me.dtpFechaRevaloracion = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaRevaloracion = New System.Windows.Forms.Label()
        Me.dtnFechaTramite = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaTramite = New System.Windows.Forms.Label()
        Me.cmbMotivoCancelacion = New System.Windows.Forms.ComboBox()
        Me.lblMotivoCancelacion = New System.Windows.Forms.Label()
        Me.lblObservaCancela = New System.Windows.Forms.Label()
        Me.txtObservaCancela = New System.Windows.Forms.TextBox()
        Me.pnNDatosTramite = New System.Windows.Forms.Panel()
        Me.btnNDiscapacidades = New System.Windows.Forms.Button()
        Me.btnNPersonasAutorizadas = New System.Windows.Forms.Button()
        Me.btnNDocsEntregados = New System.Windows.Forms.Button()
        Me.btnNExamenMedico = New System.Windows.Forms.Button()
        Me.pnNDatosPendiente = New System.Windows.Forms.Panel()
        Me.btnNFormatoExamenMedico = New System.Windows.Forms.Button()
        Me.btnNVigenciaDerecho = New System.Windows.Forms.Button()
        Me.btnNSolicitudInsc = New System.Windows.Forms.Button()
        Me.gbNino = New System.Windows.Forms.GroupBox()
        Me.chkDiscapacidad = New System.Windows.Forms.CheckBox()
        Me.picNino = New System.Windows.Forms.PictureBox()
        Me.btnNFotoNino = New System.Windows.Forms.Button()
        Me.pnNTurno = New System.Windows.Forms.Panel()
        Me.cbNTurno = New System.Windows.Forms.ComboBox()
        Me.lblNTurno = New System.Windows.Forms.Label()
        Me.cbNSalaActual = New System.Windows.Forms.ComboBox()
        Me.lblNSalaActual = New System.Windows.Forms.Label()
        Me.chkNPeriodoAdaptacion = New System.Windows.Forms.CheckBox()
        Me.cbNSalaInicial = New System.Windows.Forms.ComboBox()
        Me.lblNSalaInicial = New System.Windows.Forms.Label()
        Me.dtNFechaNacimiento = New System.Windows.Forms.DateTimePicker()
        Me.lblNFechaNacimiento = New System.Windows.Forms.Label()
        Me.gbNGenero = New System.Windows.Forms.GroupBox()
        Me.rbNMasculino = New System.Windows.Forms.RadioButton()
        Me.rbNFemenino = New System.Windows.Forms.RadioButton()
        Me.lblNEdadMeses = New System.Windows.Forms.Label()
        Me.txtNEdadMeses = New System.Windows.Forms.TextBox()
        Me.lblNEdadAnios = New System.Windows.Forms.Label()
        Me.txtNEdadAnios = New System.Windows.Forms.TextBox()
        Me.lblNEdad = New System.Windows.Forms.Label()
        Me.txtNCURP = New IxdeVio.TextValidator(Me.components)
        Me.lblNCURP = New System.Windows.Forms.Label()
        Me.txtNNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblNNombre = New System.Windows.Forms.Label()
        Me.txtNApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblNApellidoMaterno = New System.Windows.Forms.Label()
        Me.txtNApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblNApellidoPaterno = New System.Windows.Forms.Label()
        Me.tbAsegurado = New System.Windows.Forms.TabPage()
        Me.gbTipoTutor = New System.Windows.Forms.GroupBox()
        Me.rbTipoTutorBecarioDRARONO = New System.Windows.Forms.RadioButton()
        Me.rbTipoTutorAsegurado = New System.Windows.Forms.RadioButton()
        Me.chkBecario = New System.Windows.Forms.CheckBox()
        Me.gbASINDO = New System.Windows.Forms.GroupBox()
        Me.rbASINDONo = New System.Windows.Forms.RadioButton()
        Me.rbASINDOSi = New System.Windows.Forms.RadioButton()
        Me.lblAPuedeBaja = New System.Windows.Forms.Label()
        Me.dtAFechaBajaSINDO = New System.Windows.Forms.DateTimePicker()
        Me.lblAFechaBajaSINDO = New System.Windows.Forms.Label()
        Me.gbACertificacionDerecho = New System.Windows.Forms.GroupBox()
        Me.txtACertificacionDerecho = New System.Windows.Forms.TextBox()
        Me.lblACertifiacacionDerecho = New System.Windows.Forms.Label()
        Me.gbAAseguradoDomicilio = New System.Windows.Forms.GroupBox()
        Me.cbAMunicipio = New System.Windows.Forms.ComboBox()
        Me.lblDelegacionMunicipio = New System.Windows.Forms.Label()
        Me.cbAEntidadFederativa = New System.Windows.Forms.ComboBox()
        Me.lblAEntidadFederativa = New System.Windows.Forms.Label()
        Me.txtAEmail = New IxdeVio.TextValidator(Me.components)
        Me.lblAEmail = New System.Windows.Forms.Label()
        Me.txtATelefono = New IxdeVio.TextValidator(Me.components)
        Me.lblATelefono = New System.Windows.Forms.Label()
        Me.txtAColonia = New IxdeVio.TextValidator(Me.components)
        Me.lblAColonia = New System.Windows.Forms.Label()
        Me.txtACodigoPostal = New IxdeVio.TextValidator(Me.components)
        Me.lblACP = New System.Windows.Forms.Label()
        Me.txtANumeroInterior = New IxdeVio.TextValidator(Me.components)
        Me.lblANumeroInterior = New System.Windows.Forms.Label()
        Me.txtANumeroExterior = New IxdeVio.TextValidator(Me.components)
        Me.lblANumeroExterior = New System.Windows.Forms.Label()
        Me.txtACalle = New IxdeVio.TextValidator(Me.components)
        Me.lblACalle = New System.Windows.Forms.Label()
        Me.gbAAsegurado = New System.Windows.Forms.GroupBox()
        Me.picAsegurado = New System.Windows.Forms.PictureBox()
        Me.btnAFotoAsegurado = New System.Windows.Forms.Button()
        Me.cbAUnidadMedica = New System.Windows.Forms.ComboBox()
        Me.lblAUnidadMedica = New System.Windows.Forms.Label()
        Me.cbADelegacion = New System.Windows.Forms.ComboBox()
        Me.lblADelegacion = New System.Windows.Forms.Label()
        Me.gbAGenero = New System.Windows.Forms.GroupBox()
        Me.rbAMasculino = New System.Windows.Forms.RadioButton()
        Me.rbAFemenino = New System.Windows.Forms.RadioButton()
        Me.cbAParentesco = New System.Windows.Forms.ComboBox()
        Me.lblAParentesco = New System.Windows.Forms.Label()
        Me.txtACURP = New IxdeVio.TextValidator(Me.components)
        Me.lblACURP = New System.Windows.Forms.Label()
        Me.cbAEstadoCivil = New System.Windows.Forms.ComboBox()
        Me.lblAEstadoCivil = New System.Windows.Forms.Label()
        Me.txtANombre = New IxdeVio.TextValidator(Me.components)
        Me.lblANombre = New System.Windows.Forms.Label()
        Me.txtAApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblAApellidoMaterno = New System.Windows.Forms.Label()
        Me.txtAApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblAApellidoPaterno = New System.Windows.Forms.Label()
        Me.txtANSS = New IxdeVio.TextValidator(Me.components)
        Me.lblANSS = New System.Windows.Forms.Label()
        Me.tbEmpresaAsegurado = New System.Windows.Forms.TabPage()
        Me.gbESINDO = New System.Windows.Forms.GroupBox()
        Me.rbESINDONo = New System.Windows.Forms.RadioButton()
        Me.rbESINDOSi = New System.Windows.Forms.RadioButton()
        Me.lblEPuedeBaja = New System.Windows.Forms.Label()
        Me.dtEFechaBajaSINDO = New System.Windows.Forms.DateTimePicker()
        Me.lblEFechaBajaSINDO = New System.Windows.Forms.Label()
        Me.gbECertificacionDerecho = New System.Windows.Forms.GroupBox()
        Me.txtECertificacionDerecho = New System.Windows.Forms.TextBox()
        Me.lblECertifiacacionDerecho = New System.Windows.Forms.Label()
        Me.gbEEmpresa = New System.Windows.Forms.GroupBox()
        Me.txtEHorarioObservaciones = New IxdeVio.TextValidator(Me.components)
        Me.lblEHorarioObservaciones = New System.Windows.Forms.Label()
        Me.lblFormatoHoraFin = New System.Windows.Forms.Label()
        Me.lblFormatoHoraIni = New System.Windows.Forms.Label()
        Me.lblEHorarioFin = New System.Windows.Forms.Label()
        Me.txtEHorarioFin = New IxdeVio.TextValidator(Me.components)
        Me.lblEHorarioIni = New System.Windows.Forms.Label()
        Me.txtEHorarioInicio = New IxdeVio.TextValidator(Me.components)
        Me.lblEHorarioTrab = New System.Windows.Forms.Label()
        Me.cbEMunicipio = New System.Windows.Forms.ComboBox()
        Me.lblEDelegacionMunicipio = New System.Windows.Forms.Label()
        Me.cbEEntidadFederativa = New System.Windows.Forms.ComboBox()
        Me.lblEEntidadFederativa = New System.Windows.Forms.Label()
        Me.txtEColonia = New IxdeVio.TextValidator(Me.components)
        Me.lblEColonia = New System.Windows.Forms.Label()
        Me.txtECodigoPostal = New IxdeVio.TextValidator(Me.components)
        Me.lblECP = New System.Windows.Forms.Label()
        Me.txtENumeroInterior = New IxdeVio.TextValidator(Me.components)
        Me.lblENumeroInterior = New System.Windows.Forms.Label()
        Me.txtENumeroExterior = New IxdeVio.TextValidator(Me.components)
        Me.lblENumExterior = New System.Windows.Forms.Label()
        Me.txtECalle = New IxdeVio.TextValidator(Me.components)
        Me.lblECalle = New System.Windows.Forms.Label()
        Me.txtEExtension = New IxdeVio.TextValidator(Me.components)
        Me.lblEExtension = New System.Windows.Forms.Label()
        Me.txtETelefono = New IxdeVio.TextValidator(Me.components)
        Me.lblETelefono = New System.Windows.Forms.Label()
        Me.txtEPuesto = New IxdeVio.TextValidator(Me.components)
        Me.lblEPuesto = New System.Windows.Forms.Label()
        Me.txtEModalidad = New System.Windows.Forms.TextBox()
        Me.lblEModalidad = New System.Windows.Forms.Label()
        Me.txtEMatricula = New IxdeVio.TextValidator(Me.components)
        Me.lblEMatricula = New System.Windows.Forms.Label()
        Me.txtECveAdscripcion = New IxdeVio.TextValidator(Me.components)
        Me.lblACveDesscripcion = New System.Windows.Forms.Label()
        Me.txtERazonSocial = New IxdeVio.TextValidator(Me.components)
        Me.lblERazonSocial = New System.Windows.Forms.Label()
        Me.txtERegistroPatronal = New IxdeVio.TextValidator(Me.components)
        Me.lblERegistroPatronal = New System.Windows.Forms.Label()
        Me.tbHuellaAsegurado = New System.Windows.Forms.TabPage()
        Me.pnBotonesHuella = New System.Windows.Forms.Panel()
        Me.btnCancelarHuella = New System.Windows.Forms.Button()
        Me.btnAceptarHuella = New System.Windows.Forms.Button()
        Me.btnEliminarHuella = New System.Windows.Forms.Button()
        Me.btnModificarHuella = New System.Windows.Forms.Button()
        Me.btnAgregarHuella = New System.Windows.Forms.Button()
        Me.lblMensajeHuella = New System.Windows.Forms.Label()
        Me.gbHuellaDigital = New System.Windows.Forms.GroupBox()
        Me.pbHuella = New Neurotec.Biometrics.Gui.NFingerView()
        Me.pbDedoSeleccionado = New System.Windows.Forms.PictureBox()
        Me.txtResultadoHuella = New System.Windows.Forms.TextBox()
        Me.cboDedo = New System.Windows.Forms.ComboBox()
        Me.cboMano = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gbDgvHuella = New System.Windows.Forms.GroupBox()
        Me.dgvHuella = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.ilHuella = New System.Windows.Forms.ImageList(Me.components)
        Me.txtEstadoLector = New System.Windows.Forms.Label()
        Me.pbEstadoHuella = New System.Windows.Forms.PictureBox()
        Me.ilEstadoHuella = New System.Windows.Forms.ImageList(Me.components)
        Me.txtFolioInternet = New System.Windows.Forms.TextBox()
        Me.gbAcciones.SuspendLayout()
        Me.gbFolio.SuspendLayout()
        Me.tcAcciones.SuspendLayout()
        Me.tbSolicitudes.SuspendLayout()
        Me.gbSFechaSolicitud.SuspendLayout()
        Me.pnSFechaInscripcion.SuspendLayout()
        Me.pnSFechaLimite.SuspendLayout()
        Me.pnSFechaNotificacion.SuspendLayout()
        Me.gbSObservaciones.SuspendLayout()
        Me.gbDgvSSolicitudes.SuspendLayout()
        CType(Me.dgvSSolicitudes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbNino.SuspendLayout()
        Me.pnNDatosTramite.SuspendLayout()
        Me.pnNDatosPendiente.SuspendLayout()
        Me.gbNino.SuspendLayout()
        CType(Me.picNino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnNTurno.SuspendLayout()
        Me.gbNGenero.SuspendLayout()
        Me.tbAsegurado.SuspendLayout()
        Me.gbTipoTutor.SuspendLayout()
        Me.gbASINDO.SuspendLayout()
        Me.gbACertificacionDerecho.SuspendLayout()
        Me.gbAAseguradoDomicilio.SuspendLayout()
        Me.gbAAsegurado.SuspendLayout()
        CType(Me.picAsegurado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAGenero.SuspendLayout()
        Me.tbEmpresaAsegurado.SuspendLayout()
        Me.gbESINDO.SuspendLayout()
        Me.gbECertificacionDerecho.SuspendLayout()
        Me.gbEEmpresa.SuspendLayout()
        Me.tbHuellaAsegurado.SuspendLayout()
        Me.pnBotonesHuella.SuspendLayout()
        Me.gbHuellaDigital.SuspendLayout()
        CType(Me.pbDedoSeleccionado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDgvHuella.SuspendLayout()
        CType(Me.dgvHuella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbEstadoHuella, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbAcciones
        '
        Me.gbAcciones.BackColor = System.Drawing.Color.White
        Me.gbAcciones.Controls.Add(Me.btnCambioEstado)
        Me.gbAcciones.Controls.Add(Me.btnEliminar)
        Me.gbAcciones.Controls.Add(Me.btnAgregar)
        Me.gbAcciones.Controls.Add(Me.btnModificar)
        Me.gbAcciones.Controls.Add(Me.btnConsultar)
        Me.gbAcciones.Location = New System.Drawing.Point(8, 8)
        Me.gbAcciones.Name = "gbAcciones"
        Me.gbAcciones.Size = New System.Drawing.Size(448, 48)
        Me.gbAcciones.TabIndex = 0
        Me.gbAcciones.TabStop = False
        Me.gbAcciones.Text = "Acción"
        '
        'btnCambioEstado
        '
        Me.btnCambioEstado.Location = New System.Drawing.Point(360, 16)
        Me.btnCambioEstado.Name = "btnCambioEstado"
        Me.btnCambioEstado.Size = New System.Drawing.Size(72, 24)
        Me.btnCambioEstado.TabIndex = 4
        Me.btnCambioEstado.Text = "&Solicitud"
        Me.btnCambioEstado.UseVisualStyleBackColor = True
        '
        'btnEliminar
        '
        Me.btnEliminar.Location = New System.Drawing.Point(272, 16)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminar.TabIndex = 3
        Me.btnEliminar.Text = "&Cancelar"
        Me.btnEliminar.UseVisualStyleBackColor = True
        Me.btnEliminar.Visible = False
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(184, 16)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(72, 24)
        Me.btnAgregar.TabIndex = 2
        Me.btnAgregar.Text = "&Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(96, 16)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(72, 24)
        Me.btnModificar.TabIndex = 1
        Me.btnModificar.Text = "&Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(8, 16)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(72, 24)
        Me.btnConsultar.TabIndex = 0
        Me.btnConsultar.Text = "&Consultar"
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'gbFolio
        '
        Me.gbFolio.Controls.Add(Me.btnBuscaFolio)
        Me.gbFolio.Controls.Add(Me.txtFolio)
        Me.gbFolio.Location = New System.Drawing.Point(464, 8)
        Me.gbFolio.Name = "gbFolio"
        Me.gbFolio.Size = New System.Drawing.Size(168, 48)
        Me.gbFolio.TabIndex = 1
        Me.gbFolio.TabStop = False
        Me.gbFolio.Text = "Folio"
        '
        'btnBuscaFolio
        '
        Me.btnBuscaFolio.BackColor = System.Drawing.Color.White
        Me.btnBuscaFolio.Image = CType(resources.GetObject("btnBuscaFolio.Image"), System.Drawing.Image)
        Me.btnBuscaFolio.Location = New System.Drawing.Point(124, 16)
        Me.btnBuscaFolio.Name = "btnBuscaFolio"
        Me.btnBuscaFolio.Size = New System.Drawing.Size(32, 24)
        Me.btnBuscaFolio.TabIndex = 1
        Me.btnBuscaFolio.UseVisualStyleBackColor = True
        '
        'txtFolio
        '
        Me.txtFolio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolio.Location = New System.Drawing.Point(6, 18)
        Me.txtFolio.MaskSize = 12
        Me.txtFolio.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtFolio.MaxLength = 12
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Pattern = Nothing
        Me.txtFolio.ReadOnly = True
        Me.txtFolio.Requerido = False
        Me.txtFolio.Size = New System.Drawing.Size(112, 20)
        Me.txtFolio.TabIndex = 0
        Me.txtFolio.UpperCase = "True"
        '
        'lblNombreMenor
        '
        Me.lblNombreMenor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreMenor.Location = New System.Drawing.Point(16, 56)
        Me.lblNombreMenor.Name = "lblNombreMenor"
        Me.lblNombreMenor.Size = New System.Drawing.Size(600, 16)
        Me.lblNombreMenor.TabIndex = 2
        Me.lblNombreMenor.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'tcAcciones
        '
        Me.tcAcciones.Controls.Add(Me.tbSolicitudes)
        Me.tcAcciones.Controls.Add(Me.tbNino)
        Me.tcAcciones.Controls.Add(Me.tbAsegurado)
        Me.tcAcciones.Controls.Add(Me.tbEmpresaAsegurado)
        Me.tcAcciones.Controls.Add(Me.tbHuellaAsegurado)
        Me.tcAcciones.Location = New System.Drawing.Point(8, 82)
        Me.tcAcciones.Name = "tcAcciones"
        Me.tcAcciones.SelectedIndex = 0
        Me.tcAcciones.Size = New System.Drawing.Size(802, 573)
        Me.tcAcciones.TabIndex = 3
        '
        'tbSolicitudes
        '
        Me.tbSolicitudes.BackColor = System.Drawing.Color.White
        Me.tbSolicitudes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSolicitudes.Controls.Add(Me.gbSFechaSolicitud)
        Me.tbSolicitudes.Controls.Add(Me.gbSObservaciones)
        Me.tbSolicitudes.Controls.Add(Me.gbDgvSSolicitudes)
        Me.tbSolicitudes.Location = New System.Drawing.Point(4, 22)
        Me.tbSolicitudes.Name = "tbSolicitudes"
        Me.tbSolicitudes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbSolicitudes.Size = New System.Drawing.Size(794, 547)
        Me.tbSolicitudes.TabIndex = 0
        Me.tbSolicitudes.Text = "Solicitudes"
        Me.tbSolicitudes.UseVisualStyleBackColor = True
        '
        'gbSFechaSolicitud
        '
        Me.gbSFechaSolicitud.Controls.Add(Me.pnSFechaInscripcion)
        Me.gbSFechaSolicitud.Controls.Add(Me.pnSFechaLimite)
        Me.gbSFechaSolicitud.Controls.Add(Me.pnSFechaNotificacion)
        Me.gbSFechaSolicitud.Location = New System.Drawing.Point(8, 388)
        Me.gbSFechaSolicitud.Name = "gbSFechaSolicitud"
        Me.gbSFechaSolicitud.Size = New System.Drawing.Size(779, 91)
        Me.gbSFechaSolicitud.TabIndex = 2
        Me.gbSFechaSolicitud.TabStop = False
        Me.gbSFechaSolicitud.Text = "Fechas de Solicitud"
        '
        'pnSFechaInscripcion
        '
        Me.pnSFechaInscripcion.Controls.Add(Me.dtSFechaPlatica)
        Me.pnSFechaInscripcion.Controls.Add(Me.lblSFechaPlatica)
        Me.pnSFechaInscripcion.Controls.Add(Me.dtSFechaInscripcion)
        Me.pnSFechaInscripcion.Controls.Add(Me.lblSFechaInscripcion)
        Me.pnSFechaInscripcion.Location = New System.Drawing.Point(8, 50)
        Me.pnSFechaInscripcion.Name = "pnSFechaInscripcion"
        Me.pnSFechaInscripcion.Size = New System.Drawing.Size(615, 32)
        Me.pnSFechaInscripcion.TabIndex = 2
        '
        'dtSFechaPlatica
        '
        Me.dtSFechaPlatica.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtSFechaPlatica.CustomFormat = "hh:mm"
        Me.dtSFechaPlatica.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSFechaPlatica.Location = New System.Drawing.Point(478, 9)
        Me.dtSFechaPlatica.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtSFechaPlatica.Name = "dtSFechaPlatica"
        Me.dtSFechaPlatica.Size = New System.Drawing.Size(96, 20)
        Me.dtSFechaPlatica.TabIndex = 3
        '
        'lblSFechaPlatica
        '
        Me.lblSFechaPlatica.AutoSize = True
        Me.lblSFechaPlatica.Location = New System.Drawing.Point(296, 11)
        Me.lblSFechaPlatica.Name = "lblSFechaPlatica"
        Me.lblSFechaPlatica.Size = New System.Drawing.Size(175, 13)
        Me.lblSFechaPlatica.TabIndex = 2
        Me.lblSFechaPlatica.Text = "Fecha de Plática de Nuevo Ingreso"
        '
        'dtSFechaInscripcion
        '
        Me.dtSFechaInscripcion.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtSFechaInscripcion.CustomFormat = "hh:mm"
        Me.dtSFechaInscripcion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSFechaInscripcion.Location = New System.Drawing.Point(172, 9)
        Me.dtSFechaInscripcion.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtSFechaInscripcion.Name = "dtSFechaInscripcion"
        Me.dtSFechaInscripcion.Size = New System.Drawing.Size(96, 20)
        Me.dtSFechaInscripcion.TabIndex = 1
        '
        'lblSFechaInscripcion
        '
        Me.lblSFechaInscripcion.AutoSize = True
        Me.lblSFechaInscripcion.Location = New System.Drawing.Point(8, 11)
        Me.lblSFechaInscripcion.Name = "lblSFechaInscripcion"
        Me.lblSFechaInscripcion.Size = New System.Drawing.Size(112, 13)
        Me.lblSFechaInscripcion.TabIndex = 0
        Me.lblSFechaInscripcion.Text = "Fecha de Inscripción :"
        '
        'pnSFechaLimite
        '
        Me.pnSFechaLimite.Controls.Add(Me.dtSFechaLimite)
        Me.pnSFechaLimite.Controls.Add(Me.lblSFechaLimite)
        Me.pnSFechaLimite.Location = New System.Drawing.Point(296, 12)
        Me.pnSFechaLimite.Name = "pnSFechaLimite"
        Me.pnSFechaLimite.Size = New System.Drawing.Size(327, 32)
        Me.pnSFechaLimite.TabIndex = 1
        '
        'dtSFechaLimite
        '
        Me.dtSFechaLimite.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtSFechaLimite.CustomFormat = "hh:mm"
        Me.dtSFechaLimite.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSFechaLimite.Location = New System.Drawing.Point(190, 4)
        Me.dtSFechaLimite.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtSFechaLimite.Name = "dtSFechaLimite"
        Me.dtSFechaLimite.Size = New System.Drawing.Size(96, 20)
        Me.dtSFechaLimite.TabIndex = 1
        '
        'lblSFechaLimite
        '
        Me.lblSFechaLimite.AutoSize = True
        Me.lblSFechaLimite.Location = New System.Drawing.Point(8, 6)
        Me.lblSFechaLimite.Name = "lblSFechaLimite"
        Me.lblSFechaLimite.Size = New System.Drawing.Size(153, 13)
        Me.lblSFechaLimite.TabIndex = 0
        Me.lblSFechaLimite.Text = "Fecha Límite para Inscripción :"
        '
        'pnSFechaNotificacion
        '
        Me.pnSFechaNotificacion.Controls.Add(Me.dtSFechaNotificacion)
        Me.pnSFechaNotificacion.Controls.Add(Me.lblSFechaNotificacion)
        Me.pnSFechaNotificacion.Location = New System.Drawing.Point(8, 13)
        Me.pnSFechaNotificacion.Name = "pnSFechaNotificacion"
        Me.pnSFechaNotificacion.Size = New System.Drawing.Size(280, 31)
        Me.pnSFechaNotificacion.TabIndex = 0
        '
        'dtSFechaNotificacion
        '
        Me.dtSFechaNotificacion.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtSFechaNotificacion.CustomFormat = "hh:mm"
        Me.dtSFechaNotificacion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSFechaNotificacion.Location = New System.Drawing.Point(172, 3)
        Me.dtSFechaNotificacion.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtSFechaNotificacion.Name = "dtSFechaNotificacion"
        Me.dtSFechaNotificacion.Size = New System.Drawing.Size(96, 20)
        Me.dtSFechaNotificacion.TabIndex = 1
        Me.dtSFechaNotificacion.Value = New Date(2004, 7, 23, 10, 4, 23, 821)
        '
        'lblSFechaNotificacion
        '
        Me.lblSFechaNotificacion.AutoSize = True
        Me.lblSFechaNotificacion.Location = New System.Drawing.Point(8, 5)
        Me.lblSFechaNotificacion.Name = "lblSFechaNotificacion"
        Me.lblSFechaNotificacion.Size = New System.Drawing.Size(160, 13)
        Me.lblSFechaNotificacion.TabIndex = 0
        Me.lblSFechaNotificacion.Text = "Fecha de Notificación de Cupo :"
        '
        'gbSObservaciones
        '
        Me.gbSObservaciones.Controls.Add(Me.txtSObservaciones)
        Me.gbSObservaciones.Controls.Add(Me.lblSObservaciones)
        Me.gbSObservaciones.Controls.Add(Me.txtSFechaEmision)
        Me.gbSObservaciones.Controls.Add(Me.lblSFechaEmision)
        Me.gbSObservaciones.Location = New System.Drawing.Point(8, 311)
        Me.gbSObservaciones.Name = "gbSObservaciones"
        Me.gbSObservaciones.Size = New System.Drawing.Size(779, 72)
        Me.gbSObservaciones.TabIndex = 1
        Me.gbSObservaciones.TabStop = False
        '
        'txtSObservaciones
        '
        Me.txtSObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSObservaciones.Location = New System.Drawing.Point(112, 32)
        Me.txtSObservaciones.MaskSize = 1000
        Me.txtSObservaciones.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtSObservaciones.MaxLength = 1000
        Me.txtSObservaciones.Multiline = True
        Me.txtSObservaciones.Name = "txtSObservaciones"
        Me.txtSObservaciones.Pattern = Nothing
        Me.txtSObservaciones.Requerido = False
        Me.txtSObservaciones.Size = New System.Drawing.Size(655, 32)
        Me.txtSObservaciones.TabIndex = 3
        Me.txtSObservaciones.UpperCase = "True"
        '
        'lblSObservaciones
        '
        Me.lblSObservaciones.AutoSize = True
        Me.lblSObservaciones.Location = New System.Drawing.Point(8, 32)
        Me.lblSObservaciones.Name = "lblSObservaciones"
        Me.lblSObservaciones.Size = New System.Drawing.Size(84, 13)
        Me.lblSObservaciones.TabIndex = 2
        Me.lblSObservaciones.Text = "Observaciones :"
        '
        'txtSFechaEmision
        '
        Me.txtSFechaEmision.Location = New System.Drawing.Point(112, 8)
        Me.txtSFechaEmision.Name = "txtSFechaEmision"
        Me.txtSFechaEmision.ReadOnly = True
        Me.txtSFechaEmision.Size = New System.Drawing.Size(96, 20)
        Me.txtSFechaEmision.TabIndex = 1
        '
        'lblSFechaEmision
        '
        Me.lblSFechaEmision.AutoSize = True
        Me.lblSFechaEmision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSFechaEmision.Location = New System.Drawing.Point(8, 10)
        Me.lblSFechaEmision.Name = "lblSFechaEmision"
        Me.lblSFechaEmision.Size = New System.Drawing.Size(82, 13)
        Me.lblSFechaEmision.TabIndex = 0
        Me.lblSFechaEmision.Text = "Fecha Emisión :"
        '
        'gbDgvSSolicitudes
        '
        Me.gbDgvSSolicitudes.Controls.Add(Me.dgvSSolicitudes)
        Me.gbDgvSSolicitudes.Location = New System.Drawing.Point(8, 4)
        Me.gbDgvSSolicitudes.Name = "gbDgvSSolicitudes"
        Me.gbDgvSSolicitudes.Size = New System.Drawing.Size(779, 301)
        Me.gbDgvSSolicitudes.TabIndex = 0
        Me.gbDgvSSolicitudes.TabStop = False
        '
        'dgvSSolicitudes
        '
        Me.dgvSSolicitudes.AllowUserToAddRows = False
        Me.dgvSSolicitudes.AllowUserToDeleteRows = False
        Me.dgvSSolicitudes.AllowUserToOrderColumns = True
        Me.dgvSSolicitudes.AllowUserToResizeRows = False
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSSolicitudes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgvSSolicitudes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSSolicitudes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sFolio, Me.sFolioInternet, Me.sAseguradoTipoTutor, Me.sNombre, Me.sCURPNIno, Me.sDescripcionSala, Me.FechaInscripcion, Me.FechaTramite, Me.dFechaEmision, Me.sObservaciones})
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSSolicitudes.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgvSSolicitudes.Location = New System.Drawing.Point(8, 16)
        Me.dgvSSolicitudes.Name = "dgvSSolicitudes"
        Me.dgvSSolicitudes.ReadOnly = True
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSSolicitudes.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.dgvSSolicitudes.Size = New System.Drawing.Size(759, 279)
        Me.dgvSSolicitudes.TabIndex = 0
        '
        'sFolio
        '
        Me.sFolio.HeaderText = "Folio"
        Me.sFolio.Name = "sFolio"
        Me.sFolio.ReadOnly = True
        Me.sFolio.Width = 85
        '
        'sFolioInternet
        '
        Me.sFolioInternet.HeaderText = "Folio Internet"
        Me.sFolioInternet.Name = "sFolioInternet"
        Me.sFolioInternet.ReadOnly = True
        Me.sFolioInternet.Width = 90
        '
        'sAseguradoTipoTutor
        '
        Me.sAseguradoTipoTutor.HeaderText = "Tipo Tutor"
        Me.sAseguradoTipoTutor.Name = "sAseguradoTipoTutor"
        Me.sAseguradoTipoTutor.ReadOnly = True
        Me.sAseguradoTipoTutor.Width = 60
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 225
        '
        'sCURPNIno
        '
        Me.sCURPNIno.HeaderText = "CURP Niño"
        Me.sCURPNIno.Name = "sCURPNIno"
        Me.sCURPNIno.ReadOnly = True
        Me.sCURPNIno.Width = 140
        '
        'sDescripcionSala
        '
        Me.sDescripcionSala.HeaderText = "Sala"
        Me.sDescripcionSala.Name = "sDescripcionSala"
        Me.sDescripcionSala.ReadOnly = True
        Me.sDescripcionSala.Visible = False
        '
        'FechaInscripcion
        '
        Me.FechaInscripcion.HeaderText = "Fecha Inscripción"
        Me.FechaInscripcion.Name = "FechaInscripcion"
        Me.FechaInscripcion.ReadOnly = True
        '
        'FechaTramite
        '
        Me.FechaTramite.HeaderText = "Fecha Tramite"
        Me.FechaTramite.Name = "FechaTramite"
        Me.FechaTramite.ReadOnly = True
        '
        'dFechaEmision
        '
        Me.dFechaEmision.HeaderText = "Fecha Emisión"
        Me.dFechaEmision.Name = "dFechaEmision"
        Me.dFechaEmision.ReadOnly = True
        '
        'sObservaciones
        '
        Me.sObservaciones.HeaderText = "Observaciones"
        Me.sObservaciones.Name = "sObservaciones"
        Me.sObservaciones.ReadOnly = True
        '
        'tbNino
        '
        Me.tbNino.BackColor = System.Drawing.Color.White
        Me.tbNino.Controls.Add(Me.lblPersonaAutorizoRevaloracion)
        Me.tbNino.Controls.Add(Me.txtPersonaAutorizoRevaloracion)
        Me.tbNino.Controls.Add(Me.txtDiasRevaloracion)
        Me.tbNino.Controls.Add(Me.lblDiasRevaloracion)
        Me.tbNino.Controls.Add(Me.dtpFechaRevaloracion)
        Me.tbNino.Controls.Add(Me.lblFechaRevaloracion)
        Me.tbNino.Controls.Add(Me.dtnFechaTramite)
        Me.tbNino.Controls.Add(Me.lblFechaTramite)
        Me.tbNino.Controls.Add(Me.cmbMotivoCancelacion)
        Me.tbNino.Controls.Add(Me.lblMotivoCancelacion)
        Me.tbNino.Controls.Add(Me.lblObservaCancela)
        Me.tbNino.Controls.Add(Me.txtObservaCancela)
        Me.tbNino.Controls.Add(Me.pnNDatosTramite)
        Me.tbNino.Controls.Add(Me.pnNDatosPendiente)
        Me.tbNino.Controls.Add(Me.gbNino)
        Me.tbNino.Location = New System.Drawing.Point(4, 22)
        Me.tbNino.Name = "tbNino"
        Me.tbNino.Size = New System.Drawing.Size(794, 547)
        Me.tbNino.TabIndex = 1
        Me.tbNino.Text = "Niño"
        Me.tbNino.UseVisualStyleBackColor = True
        '
        'lblPersonaAutorizoRevaloracion
        '
        Me.lblPersonaAutorizoRevaloracion.AutoSize = True
        Me.lblPersonaAutorizoRevaloracion.Location = New System.Drawing.Point(293, 309)
        Me.lblPersonaAutorizoRevaloracion.Name = "lblPersonaAutorizoRevaloracion"
        Me.lblPersonaAutorizoRevaloracion.Size = New System.Drawing.Size(179, 13)
        Me.lblPersonaAutorizoRevaloracion.TabIndex = 41
        Me.lblPersonaAutorizoRevaloracion.Text = "Persona que autorizo la revaloración"
        Me.lblPersonaAutorizoRevaloracion.Visible = False
        '
        'txtPersonaAutorizoRevaloracion
        '
        Me.txtPersonaAutorizoRevaloracion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPersonaAutorizoRevaloracion.Location = New System.Drawing.Point(296, 327)
        Me.txtPersonaAutorizoRevaloracion.MaskSize = 8
        Me.txtPersonaAutorizoRevaloracion.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtPersonaAutorizoRevaloracion.MaxLength = 8
        Me.txtPersonaAutorizoRevaloracion.Name = "txtPersonaAutorizoRevaloracion"
        Me.txtPersonaAutorizoRevaloracion.Pattern = Nothing
        Me.txtPersonaAutorizoRevaloracion.ReadOnly = True
        Me.txtPersonaAutorizoRevaloracion.Requerido = False
        Me.txtPersonaAutorizoRevaloracion.Size = New System.Drawing.Size(271, 20)
        Me.txtPersonaAutorizoRevaloracion.TabIndex = 40
        Me.txtPersonaAutorizoRevaloracion.UpperCase = "True"
        Me.txtPersonaAutorizoRevaloracion.Visible = False
        '
        'txtDiasRevaloracion
        '
        Me.txtDiasRevaloracion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDiasRevaloracion.Location = New System.Drawing.Point(162, 325)
        Me.txtDiasRevaloracion.MaskSize = 8
        Me.txtDiasRevaloracion.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtDiasRevaloracion.MaxLength = 8
        Me.txtDiasRevaloracion.Name = "txtDiasRevaloracion"
        Me.txtDiasRevaloracion.Pattern = Nothing
        Me.txtDiasRevaloracion.ReadOnly = True
        Me.txtDiasRevaloracion.Requerido = False
        Me.txtDiasRevaloracion.Size = New System.Drawing.Size(72, 20)
        Me.txtDiasRevaloracion.TabIndex = 39
        Me.txtDiasRevaloracion.UpperCase = "True"
        Me.txtDiasRevaloracion.Visible = False
        '
        'lblDiasRevaloracion
        '
        Me.lblDiasRevaloracion.AutoSize = True
        Me.lblDiasRevaloracion.Location = New System.Drawing.Point(159, 309)
        Me.lblDiasRevaloracion.Name = "lblDiasRevaloracion"
        Me.lblDiasRevaloracion.Size = New System.Drawing.Size(106, 13)
        Me.lblDiasRevaloracion.TabIndex = 38
        Me.lblDiasRevaloracion.Text = "Días de revaloración"
        Me.lblDiasRevaloracion.Visible = False
        '
        'dtpFechaRevaloracion
        '
        Me.dtpFechaRevaloracion.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtpFechaRevaloracion.CustomFormat = "hh:mm"
        Me.dtpFechaRevaloracion.Enabled = False
        Me.dtpFechaRevaloracion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaRevaloracion.Location = New System.Drawing.Point(19, 325)
        Me.dtpFechaRevaloracion.MinDate = New Date(1995, 1, 1, 0, 0, 0, 0)
        Me.dtpFechaRevaloracion.Name = "dtpFechaRevaloracion"
        Me.dtpFechaRevaloracion.ShowUpDown = True
        Me.dtpFechaRevaloracion.Size = New System.Drawing.Size(96, 20)
        Me.dtpFechaRevaloracion.TabIndex = 37
        Me.dtpFechaRevaloracion.Visible = False
        '
        'lblFechaRevaloracion
        '
        Me.lblFechaRevaloracion.AutoSize = True
        Me.lblFechaRevaloracion.Location = New System.Drawing.Point(16, 309)
        Me.lblFechaRevaloracion.Name = "lblFechaRevaloracion"
        Me.lblFechaRevaloracion.Size = New System.Drawing.Size(113, 13)
        Me.lblFechaRevaloracion.TabIndex = 36
        Me.lblFechaRevaloracion.Text = "Fecha de revaloración"
        Me.lblFechaRevaloracion.Visible = False
        '
        'dtnFechaTramite
        '
        Me.dtnFechaTramite.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtnFechaTramite.CustomFormat = "hh:mm"
        Me.dtnFechaTramite.Enabled = False
        Me.dtnFechaTramite.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtnFechaTramite.Location = New System.Drawing.Point(657, 275)
        Me.dtnFechaTramite.MinDate = New Date(1995, 1, 1, 0, 0, 0, 0)
        Me.dtnFechaTramite.Name = "dtnFechaTramite"
        Me.dtnFechaTramite.ShowUpDown = True
        Me.dtnFechaTramite.Size = New System.Drawing.Size(96, 20)
        Me.dtnFechaTramite.TabIndex = 35
        Me.dtnFechaTramite.Visible = False
        '
        'lblFechaTramite
        '
        Me.lblFechaTramite.AutoSize = True
        Me.lblFechaTramite.Location = New System.Drawing.Point(654, 259)
        Me.lblFechaTramite.Name = "lblFechaTramite"
        Me.lblFechaTramite.Size = New System.Drawing.Size(71, 13)
        Me.lblFechaTramite.TabIndex = 33
        Me.lblFechaTramite.Text = "Fecha trámite"
        Me.lblFechaTramite.Visible = False
        '
        'cmbMotivoCancelacion
        '
        Me.cmbMotivoCancelacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotivoCancelacion.FormattingEnabled = True
        Me.cmbMotivoCancelacion.Location = New System.Drawing.Point(127, 411)
        Me.cmbMotivoCancelacion.Name = "cmbMotivoCancelacion"
        Me.cmbMotivoCancelacion.Size = New System.Drawing.Size(213, 21)
        Me.cmbMotivoCancelacion.TabIndex = 32
        Me.cmbMotivoCancelacion.Visible = False
        '
        'lblMotivoCancelacion
        '
        Me.lblMotivoCancelacion.AutoSize = True
        Me.lblMotivoCancelacion.Location = New System.Drawing.Point(17, 416)
        Me.lblMotivoCancelacion.Name = "lblMotivoCancelacion"
        Me.lblMotivoCancelacion.Size = New System.Drawing.Size(104, 13)
        Me.lblMotivoCancelacion.TabIndex = 31
        Me.lblMotivoCancelacion.Text = "Motivo Cancelación:"
        Me.lblMotivoCancelacion.Visible = False
        '
        'lblObservaCancela
        '
        Me.lblObservaCancela.AutoSize = True
        Me.lblObservaCancela.Location = New System.Drawing.Point(17, 356)
        Me.lblObservaCancela.Name = "lblObservaCancela"
        Me.lblObservaCancela.Size = New System.Drawing.Size(65, 13)
        Me.lblObservaCancela.TabIndex = 30
        Me.lblObservaCancela.Text = "Justificación"
        Me.lblObservaCancela.Visible = False
        '
        'txtObservaCancela
        '
        Me.txtObservaCancela.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservaCancela.Location = New System.Drawing.Point(127, 353)
        Me.txtObservaCancela.MaxLength = 1000
        Me.txtObservaCancela.Multiline = True
        Me.txtObservaCancela.Name = "txtObservaCancela"
        Me.txtObservaCancela.Size = New System.Drawing.Size(213, 91)
        Me.txtObservaCancela.TabIndex = 29
        Me.txtObservaCancela.Visible = False
        '
        'pnNDatosTramite
        '
        Me.pnNDatosTramite.Controls.Add(Me.btnNDiscapacidades)
        Me.pnNDatosTramite.Controls.Add(Me.btnNPersonasAutorizadas)
        Me.pnNDatosTramite.Controls.Add(Me.btnNDocsEntregados)
        Me.pnNDatosTramite.Controls.Add(Me.btnNExamenMedico)
        Me.pnNDatosTramite.Location = New System.Drawing.Point(368, 455)
        Me.pnNDatosTramite.Name = "pnNDatosTramite"
        Me.pnNDatosTramite.Size = New System.Drawing.Size(370, 48)
        Me.pnNDatosTramite.TabIndex = 2
        '
        'btnNDiscapacidades
        '
        Me.btnNDiscapacidades.Location = New System.Drawing.Point(259, 8)
        Me.btnNDiscapacidades.Name = "btnNDiscapacidades"
        Me.btnNDiscapacidades.Size = New System.Drawing.Size(96, 37)
        Me.btnNDiscapacidades.TabIndex = 2
        Me.btnNDiscapacidades.Text = "&Discapacidades"
        Me.btnNDiscapacidades.UseVisualStyleBackColor = True
        '
        'btnNPersonasAutorizadas
        '
        Me.btnNPersonasAutorizadas.Location = New System.Drawing.Point(179, 8)
        Me.btnNPersonasAutorizadas.Name = "btnNPersonasAutorizadas"
        Me.btnNPersonasAutorizadas.Size = New System.Drawing.Size(72, 37)
        Me.btnNPersonasAutorizadas.TabIndex = 1
        Me.btnNPersonasAutorizadas.Text = "&Personas autorizadas"
        Me.btnNPersonasAutorizadas.UseVisualStyleBackColor = True
        '
        'btnNDocsEntregados
        '
        Me.btnNDocsEntregados.Location = New System.Drawing.Point(92, 8)
        Me.btnNDocsEntregados.Name = "btnNDocsEntregados"
        Me.btnNDocsEntregados.Size = New System.Drawing.Size(80, 37)
        Me.btnNDocsEntregados.TabIndex = 0
        Me.btnNDocsEntregados.Text = "&Documentos entregados"
        Me.btnNDocsEntregados.UseVisualStyleBackColor = True
        '
        'btnNExamenMedico
        '
        Me.btnNExamenMedico.Location = New System.Drawing.Point(9, 8)
        Me.btnNExamenMedico.Name = "btnNExamenMedico"
        Me.btnNExamenMedico.Size = New System.Drawing.Size(80, 37)
        Me.btnNExamenMedico.TabIndex = 0
        Me.btnNExamenMedico.Text = "&Examen médico"
        Me.btnNExamenMedico.UseVisualStyleBackColor = True
        '
        'pnNDatosPendiente
        '
        Me.pnNDatosPendiente.Controls.Add(Me.btnNFormatoExamenMedico)
        Me.pnNDatosPendiente.Controls.Add(Me.btnNVigenciaDerecho)
        Me.pnNDatosPendiente.Controls.Add(Me.btnNSolicitudInsc)
        Me.pnNDatosPendiente.Location = New System.Drawing.Point(8, 455)
        Me.pnNDatosPendiente.Name = "pnNDatosPendiente"
        Me.pnNDatosPendiente.Size = New System.Drawing.Size(352, 48)
        Me.pnNDatosPendiente.TabIndex = 1
        '
        'btnNFormatoExamenMedico
        '
        Me.btnNFormatoExamenMedico.Location = New System.Drawing.Point(248, 8)
        Me.btnNFormatoExamenMedico.Name = "btnNFormatoExamenMedico"
        Me.btnNFormatoExamenMedico.Size = New System.Drawing.Size(96, 37)
        Me.btnNFormatoExamenMedico.TabIndex = 2
        Me.btnNFormatoExamenMedico.Text = "Formato examen médico"
        Me.btnNFormatoExamenMedico.UseVisualStyleBackColor = True
        Me.btnNFormatoExamenMedico.Visible = False
        '
        'btnNVigenciaDerecho
        '
        Me.btnNVigenciaDerecho.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNVigenciaDerecho.Location = New System.Drawing.Point(96, 8)
        Me.btnNVigenciaDerecho.Name = "btnNVigenciaDerecho"
        Me.btnNVigenciaDerecho.Size = New System.Drawing.Size(144, 37)
        Me.btnNVigenciaDerecho.TabIndex = 1
        Me.btnNVigenciaDerecho.Text = "Certificación de vigencia y control del derecho"
        Me.btnNVigenciaDerecho.UseVisualStyleBackColor = True
        '
        'btnNSolicitudInsc
        '
        Me.btnNSolicitudInsc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNSolicitudInsc.Location = New System.Drawing.Point(8, 8)
        Me.btnNSolicitudInsc.Name = "btnNSolicitudInsc"
        Me.btnNSolicitudInsc.Size = New System.Drawing.Size(80, 37)
        Me.btnNSolicitudInsc.TabIndex = 0
        Me.btnNSolicitudInsc.Text = "&Solicitud de Inscripción"
        Me.btnNSolicitudInsc.UseVisualStyleBackColor = True
        '
        'gbNino
        '
        Me.gbNino.Controls.Add(Me.chkDiscapacidad)
        Me.gbNino.Controls.Add(Me.picNino)
        Me.gbNino.Controls.Add(Me.btnNFotoNino)
        Me.gbNino.Controls.Add(Me.pnNTurno)
        Me.gbNino.Controls.Add(Me.cbNSalaActual)
        Me.gbNino.Controls.Add(Me.lblNSalaActual)
        Me.gbNino.Controls.Add(Me.chkNPeriodoAdaptacion)
        Me.gbNino.Controls.Add(Me.cbNSalaInicial)
        Me.gbNino.Controls.Add(Me.lblNSalaInicial)
        Me.gbNino.Controls.Add(Me.dtNFechaNacimiento)
        Me.gbNino.Controls.Add(Me.lblNFechaNacimiento)
        Me.gbNino.Controls.Add(Me.gbNGenero)
        Me.gbNino.Controls.Add(Me.lblNEdadMeses)
        Me.gbNino.Controls.Add(Me.txtNEdadMeses)
        Me.gbNino.Controls.Add(Me.lblNEdadAnios)
        Me.gbNino.Controls.Add(Me.txtNEdadAnios)
        Me.gbNino.Controls.Add(Me.lblNEdad)
        Me.gbNino.Controls.Add(Me.txtNCURP)
        Me.gbNino.Controls.Add(Me.lblNCURP)
        Me.gbNino.Controls.Add(Me.txtNNombre)
        Me.gbNino.Controls.Add(Me.lblNNombre)
        Me.gbNino.Controls.Add(Me.txtNApellidoMaterno)
        Me.gbNino.Controls.Add(Me.lblNApellidoMaterno)
        Me.gbNino.Controls.Add(Me.txtNApellidoPaterno)
        Me.gbNino.Controls.Add(Me.lblNApellidoPaterno)
        Me.gbNino.Location = New System.Drawing.Point(8, 8)
        Me.gbNino.Name = "gbNino"
        Me.gbNino.Size = New System.Drawing.Size(640, 294)
        Me.gbNino.TabIndex = 0
        Me.gbNino.TabStop = False
        Me.gbNino.Text = "Datos Personales del Niño"
        '
        'chkDiscapacidad
        '
        Me.chkDiscapacidad.AutoSize = True
        Me.chkDiscapacidad.Location = New System.Drawing.Point(12, 213)
        Me.chkDiscapacidad.Name = "chkDiscapacidad"
        Me.chkDiscapacidad.Size = New System.Drawing.Size(91, 17)
        Me.chkDiscapacidad.TabIndex = 30
        Me.chkDiscapacidad.Text = "Discapacidad"
        Me.chkDiscapacidad.UseVisualStyleBackColor = True
        Me.chkDiscapacidad.Visible = False
        '
        'picNino
        '
        Me.picNino.Location = New System.Drawing.Point(520, 29)
        Me.picNino.Name = "picNino"
        Me.picNino.Size = New System.Drawing.Size(100, 110)
        Me.picNino.TabIndex = 23
        Me.picNino.TabStop = False
        '
        'btnNFotoNino
        '
        Me.btnNFotoNino.Location = New System.Drawing.Point(528, 144)
        Me.btnNFotoNino.Name = "btnNFotoNino"
        Me.btnNFotoNino.Size = New System.Drawing.Size(82, 24)
        Me.btnNFotoNino.TabIndex = 22
        Me.btnNFotoNino.Text = "Video"
        Me.btnNFotoNino.UseVisualStyleBackColor = True
        '
        'pnNTurno
        '
        Me.pnNTurno.Controls.Add(Me.cbNTurno)
        Me.pnNTurno.Controls.Add(Me.lblNTurno)
        Me.pnNTurno.Location = New System.Drawing.Point(8, 261)
        Me.pnNTurno.Name = "pnNTurno"
        Me.pnNTurno.Size = New System.Drawing.Size(306, 24)
        Me.pnNTurno.TabIndex = 21
        '
        'cbNTurno
        '
        Me.cbNTurno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNTurno.FormattingEnabled = True
        Me.cbNTurno.Location = New System.Drawing.Point(98, 0)
        Me.cbNTurno.Name = "cbNTurno"
        Me.cbNTurno.Size = New System.Drawing.Size(208, 21)
        Me.cbNTurno.TabIndex = 1
        '
        'lblNTurno
        '
        Me.lblNTurno.AutoSize = True
        Me.lblNTurno.Location = New System.Drawing.Point(0, 3)
        Me.lblNTurno.Name = "lblNTurno"
        Me.lblNTurno.Size = New System.Drawing.Size(41, 13)
        Me.lblNTurno.TabIndex = 0
        Me.lblNTurno.Text = "Turno :"
        '
        'cbNSalaActual
        '
        Me.cbNSalaActual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNSalaActual.Enabled = False
        Me.cbNSalaActual.FormattingEnabled = True
        Me.cbNSalaActual.Location = New System.Drawing.Point(106, 237)
        Me.cbNSalaActual.Name = "cbNSalaActual"
        Me.cbNSalaActual.Size = New System.Drawing.Size(208, 21)
        Me.cbNSalaActual.TabIndex = 20
        '
        'lblNSalaActual
        '
        Me.lblNSalaActual.AutoSize = True
        Me.lblNSalaActual.Location = New System.Drawing.Point(9, 240)
        Me.lblNSalaActual.Name = "lblNSalaActual"
        Me.lblNSalaActual.Size = New System.Drawing.Size(67, 13)
        Me.lblNSalaActual.TabIndex = 19
        Me.lblNSalaActual.Text = "Sala Actual :"
        '
        'chkNPeriodoAdaptacion
        '
        Me.chkNPeriodoAdaptacion.AutoSize = True
        Me.chkNPeriodoAdaptacion.Location = New System.Drawing.Point(328, 190)
        Me.chkNPeriodoAdaptacion.Name = "chkNPeriodoAdaptacion"
        Me.chkNPeriodoAdaptacion.Size = New System.Drawing.Size(202, 17)
        Me.chkNPeriodoAdaptacion.TabIndex = 18
        Me.chkNPeriodoAdaptacion.Text = "Debe Asistir a Periodo de Adaptación"
        Me.chkNPeriodoAdaptacion.UseVisualStyleBackColor = True
        '
        'cbNSalaInicial
        '
        Me.cbNSalaInicial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNSalaInicial.FormattingEnabled = True
        Me.cbNSalaInicial.Location = New System.Drawing.Point(106, 186)
        Me.cbNSalaInicial.Name = "cbNSalaInicial"
        Me.cbNSalaInicial.Size = New System.Drawing.Size(208, 21)
        Me.cbNSalaInicial.TabIndex = 17
        '
        'lblNSalaInicial
        '
        Me.lblNSalaInicial.AutoSize = True
        Me.lblNSalaInicial.Location = New System.Drawing.Point(8, 189)
        Me.lblNSalaInicial.Name = "lblNSalaInicial"
        Me.lblNSalaInicial.Size = New System.Drawing.Size(64, 13)
        Me.lblNSalaInicial.TabIndex = 16
        Me.lblNSalaInicial.Text = "Sala Inicial :"
        '
        'dtNFechaNacimiento
        '
        Me.dtNFechaNacimiento.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtNFechaNacimiento.CustomFormat = "hh:mm"
        Me.dtNFechaNacimiento.Enabled = False
        Me.dtNFechaNacimiento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtNFechaNacimiento.Location = New System.Drawing.Point(104, 160)
        Me.dtNFechaNacimiento.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtNFechaNacimiento.Name = "dtNFechaNacimiento"
        Me.dtNFechaNacimiento.ShowUpDown = True
        Me.dtNFechaNacimiento.Size = New System.Drawing.Size(96, 20)
        Me.dtNFechaNacimiento.TabIndex = 15
        '
        'lblNFechaNacimiento
        '
        Me.lblNFechaNacimiento.AutoSize = True
        Me.lblNFechaNacimiento.Location = New System.Drawing.Point(8, 164)
        Me.lblNFechaNacimiento.Name = "lblNFechaNacimiento"
        Me.lblNFechaNacimiento.Size = New System.Drawing.Size(99, 13)
        Me.lblNFechaNacimiento.TabIndex = 14
        Me.lblNFechaNacimiento.Text = "Fecha Nacimiento :"
        '
        'gbNGenero
        '
        Me.gbNGenero.Controls.Add(Me.rbNMasculino)
        Me.gbNGenero.Controls.Add(Me.rbNFemenino)
        Me.gbNGenero.Enabled = False
        Me.gbNGenero.Location = New System.Drawing.Point(288, 108)
        Me.gbNGenero.Name = "gbNGenero"
        Me.gbNGenero.Size = New System.Drawing.Size(96, 64)
        Me.gbNGenero.TabIndex = 13
        Me.gbNGenero.TabStop = False
        Me.gbNGenero.Text = "Género"
        '
        'rbNMasculino
        '
        Me.rbNMasculino.Location = New System.Drawing.Point(16, 40)
        Me.rbNMasculino.Name = "rbNMasculino"
        Me.rbNMasculino.Size = New System.Drawing.Size(76, 16)
        Me.rbNMasculino.TabIndex = 1
        Me.rbNMasculino.Text = "Masculino"
        Me.rbNMasculino.UseVisualStyleBackColor = True
        '
        'rbNFemenino
        '
        Me.rbNFemenino.Location = New System.Drawing.Point(16, 16)
        Me.rbNFemenino.Name = "rbNFemenino"
        Me.rbNFemenino.Size = New System.Drawing.Size(76, 16)
        Me.rbNFemenino.TabIndex = 0
        Me.rbNFemenino.Text = "Femenino"
        Me.rbNFemenino.UseVisualStyleBackColor = True
        '
        'lblNEdadMeses
        '
        Me.lblNEdadMeses.AutoSize = True
        Me.lblNEdadMeses.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEdadMeses.Location = New System.Drawing.Point(246, 138)
        Me.lblNEdadMeses.Name = "lblNEdadMeses"
        Me.lblNEdadMeses.Size = New System.Drawing.Size(34, 12)
        Me.lblNEdadMeses.TabIndex = 12
        Me.lblNEdadMeses.Text = "Meses"
        '
        'txtNEdadMeses
        '
        Me.txtNEdadMeses.Location = New System.Drawing.Point(200, 134)
        Me.txtNEdadMeses.MaxLength = 3
        Me.txtNEdadMeses.Name = "txtNEdadMeses"
        Me.txtNEdadMeses.ReadOnly = True
        Me.txtNEdadMeses.Size = New System.Drawing.Size(40, 20)
        Me.txtNEdadMeses.TabIndex = 11
        '
        'lblNEdadAnios
        '
        Me.lblNEdadAnios.AutoSize = True
        Me.lblNEdadAnios.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEdadAnios.Location = New System.Drawing.Point(152, 138)
        Me.lblNEdadAnios.Name = "lblNEdadAnios"
        Me.lblNEdadAnios.Size = New System.Drawing.Size(27, 12)
        Me.lblNEdadAnios.TabIndex = 10
        Me.lblNEdadAnios.Text = "Años"
        '
        'txtNEdadAnios
        '
        Me.txtNEdadAnios.Location = New System.Drawing.Point(104, 134)
        Me.txtNEdadAnios.MaxLength = 3
        Me.txtNEdadAnios.Name = "txtNEdadAnios"
        Me.txtNEdadAnios.ReadOnly = True
        Me.txtNEdadAnios.Size = New System.Drawing.Size(40, 20)
        Me.txtNEdadAnios.TabIndex = 9
        '
        'lblNEdad
        '
        Me.lblNEdad.AutoSize = True
        Me.lblNEdad.Location = New System.Drawing.Point(8, 137)
        Me.lblNEdad.Name = "lblNEdad"
        Me.lblNEdad.Size = New System.Drawing.Size(38, 13)
        Me.lblNEdad.TabIndex = 8
        Me.lblNEdad.Text = "Edad :"
        '
        'txtNCURP
        '
        Me.txtNCURP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNCURP.Location = New System.Drawing.Point(104, 108)
        Me.txtNCURP.MaskSize = 100
        Me.txtNCURP.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtNCURP.MaxLength = 18
        Me.txtNCURP.Name = "txtNCURP"
        Me.txtNCURP.Pattern = Nothing
        Me.txtNCURP.Requerido = True
        Me.txtNCURP.Size = New System.Drawing.Size(136, 20)
        Me.txtNCURP.TabIndex = 7
        Me.txtNCURP.UpperCase = "True"
        '
        'lblNCURP
        '
        Me.lblNCURP.AutoSize = True
        Me.lblNCURP.Location = New System.Drawing.Point(9, 110)
        Me.lblNCURP.Name = "lblNCURP"
        Me.lblNCURP.Size = New System.Drawing.Size(55, 13)
        Me.lblNCURP.TabIndex = 6
        Me.lblNCURP.Text = "C.U.R.P. :"
        '
        'txtNNombre
        '
        Me.txtNNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNNombre.Location = New System.Drawing.Point(104, 82)
        Me.txtNNombre.MaskSize = 27
        Me.txtNNombre.MaskType = IxdeVio.TextValidator.Types.SoloLetras
        Me.txtNNombre.MaxLength = 27
        Me.txtNNombre.Name = "txtNNombre"
        Me.txtNNombre.Pattern = Nothing
        Me.txtNNombre.Requerido = True
        Me.txtNNombre.Size = New System.Drawing.Size(280, 20)
        Me.txtNNombre.TabIndex = 5
        Me.txtNNombre.UpperCase = "True"
        '
        'lblNNombre
        '
        Me.lblNNombre.AutoSize = True
        Me.lblNNombre.Location = New System.Drawing.Point(9, 84)
        Me.lblNNombre.Name = "lblNNombre"
        Me.lblNNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNNombre.TabIndex = 4
        Me.lblNNombre.Text = "Nombre :"
        '
        'txtNApellidoMaterno
        '
        Me.txtNApellidoMaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNApellidoMaterno.Location = New System.Drawing.Point(104, 56)
        Me.txtNApellidoMaterno.MaskSize = 27
        Me.txtNApellidoMaterno.MaskType = IxdeVio.TextValidator.Types.SoloLetras
        Me.txtNApellidoMaterno.MaxLength = 27
        Me.txtNApellidoMaterno.Name = "txtNApellidoMaterno"
        Me.txtNApellidoMaterno.Pattern = Nothing
        Me.txtNApellidoMaterno.Requerido = False
        Me.txtNApellidoMaterno.Size = New System.Drawing.Size(280, 20)
        Me.txtNApellidoMaterno.TabIndex = 3
        Me.txtNApellidoMaterno.UpperCase = "True"
        '
        'lblNApellidoMaterno
        '
        Me.lblNApellidoMaterno.AutoSize = True
        Me.lblNApellidoMaterno.Location = New System.Drawing.Point(9, 58)
        Me.lblNApellidoMaterno.Name = "lblNApellidoMaterno"
        Me.lblNApellidoMaterno.Size = New System.Drawing.Size(92, 13)
        Me.lblNApellidoMaterno.TabIndex = 2
        Me.lblNApellidoMaterno.Text = "Apellido Materno :"
        '
        'txtNApellidoPaterno
        '
        Me.txtNApellidoPaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNApellidoPaterno.Location = New System.Drawing.Point(104, 30)
        Me.txtNApellidoPaterno.MaskSize = 27
        Me.txtNApellidoPaterno.MaskType = IxdeVio.TextValidator.Types.SoloLetras
        Me.txtNApellidoPaterno.MaxLength = 27
        Me.txtNApellidoPaterno.Name = "txtNApellidoPaterno"
        Me.txtNApellidoPaterno.Pattern = Nothing
        Me.txtNApellidoPaterno.Requerido = True
        Me.txtNApellidoPaterno.Size = New System.Drawing.Size(280, 20)
        Me.txtNApellidoPaterno.TabIndex = 1
        Me.txtNApellidoPaterno.UpperCase = "True"
        '
        'lblNApellidoPaterno
        '
        Me.lblNApellidoPaterno.AutoSize = True
        Me.lblNApellidoPaterno.Location = New System.Drawing.Point(8, 32)
        Me.lblNApellidoPaterno.Name = "lblNApellidoPaterno"
        Me.lblNApellidoPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblNApellidoPaterno.TabIndex = 0
        Me.lblNApellidoPaterno.Text = "Apellido Paterno :"
        '
        'tbAsegurado
        '
        Me.tbAsegurado.BackColor = System.Drawing.Color.White
        Me.tbAsegurado.Controls.Add(Me.gbTipoTutor)
        Me.tbAsegurado.Controls.Add(Me.chkBecario)
        Me.tbAsegurado.Controls.Add(Me.gbASINDO)
        Me.tbAsegurado.Controls.Add(Me.gbACertificacionDerecho)
        Me.tbAsegurado.Controls.Add(Me.gbAAseguradoDomicilio)
        Me.tbAsegurado.Controls.Add(Me.gbAAsegurado)
        Me.tbAsegurado.Controls.Add(Me.txtANSS)
        Me.tbAsegurado.Controls.Add(Me.lblANSS)
        Me.tbAsegurado.Location = New System.Drawing.Point(4, 22)
        Me.tbAsegurado.Name = "tbAsegurado"
        Me.tbAsegurado.Size = New System.Drawing.Size(794, 547)
        Me.tbAsegurado.TabIndex = 2
        Me.tbAsegurado.Text = "Tutor"
        Me.tbAsegurado.UseVisualStyleBackColor = True
        '
        'gbTipoTutor
        '
        Me.gbTipoTutor.Controls.Add(Me.rbTipoTutorBecarioDRARONO)
        Me.gbTipoTutor.Controls.Add(Me.rbTipoTutorAsegurado)
        Me.gbTipoTutor.Location = New System.Drawing.Point(16, 3)
        Me.gbTipoTutor.Name = "gbTipoTutor"
        Me.gbTipoTutor.Size = New System.Drawing.Size(632, 44)
        Me.gbTipoTutor.TabIndex = 8
        Me.gbTipoTutor.TabStop = False
        Me.gbTipoTutor.Text = "Tipo de tutor"
        '
        'rbTipoTutorBecarioDRARONO
        '
        Me.rbTipoTutorBecarioDRARONO.AutoSize = True
        Me.rbTipoTutorBecarioDRARONO.Location = New System.Drawing.Point(114, 18)
        Me.rbTipoTutorBecarioDRARONO.Name = "rbTipoTutorBecarioDRARONO"
        Me.rbTipoTutorBecarioDRARONO.Size = New System.Drawing.Size(90, 17)
        Me.rbTipoTutorBecarioDRARONO.TabIndex = 1
        Me.rbTipoTutorBecarioDRARONO.TabStop = True
        Me.rbTipoTutorBecarioDRARONO.Text = "Becario DRARONO"
        Me.rbTipoTutorBecarioDRARONO.UseVisualStyleBackColor = True
        '
        'rbTipoTutorAsegurado
        '
        Me.rbTipoTutorAsegurado.AutoSize = True
        Me.rbTipoTutorAsegurado.Location = New System.Drawing.Point(11, 18)
        Me.rbTipoTutorAsegurado.Name = "rbTipoTutorAsegurado"
        Me.rbTipoTutorAsegurado.Size = New System.Drawing.Size(76, 17)
        Me.rbTipoTutorAsegurado.TabIndex = 0
        Me.rbTipoTutorAsegurado.TabStop = True
        Me.rbTipoTutorAsegurado.Text = "Asegurado"
        Me.rbTipoTutorAsegurado.UseVisualStyleBackColor = True
        '
        'chkBecario
        '
        Me.chkBecario.AutoSize = True
        Me.chkBecario.Location = New System.Drawing.Point(316, 58)
        Me.chkBecario.Name = "chkBecario"
        Me.chkBecario.Size = New System.Drawing.Size(77, 17)
        Me.chkBecario.TabIndex = 6
        Me.chkBecario.Text = "Es Becario"
        Me.chkBecario.UseVisualStyleBackColor = True
        Me.chkBecario.Visible = False
        '
        'gbASINDO
        '
        Me.gbASINDO.Controls.Add(Me.rbASINDONo)
        Me.gbASINDO.Controls.Add(Me.rbASINDOSi)
        Me.gbASINDO.Controls.Add(Me.lblAPuedeBaja)
        Me.gbASINDO.Controls.Add(Me.dtAFechaBajaSINDO)
        Me.gbASINDO.Controls.Add(Me.lblAFechaBajaSINDO)
        Me.gbASINDO.Location = New System.Drawing.Point(16, 496)
        Me.gbASINDO.Name = "gbASINDO"
        Me.gbASINDO.Size = New System.Drawing.Size(632, 42)
        Me.gbASINDO.TabIndex = 5
        Me.gbASINDO.TabStop = False
        '
        'rbASINDONo
        '
        Me.rbASINDONo.AutoSize = True
        Me.rbASINDONo.Location = New System.Drawing.Point(496, 15)
        Me.rbASINDONo.Name = "rbASINDONo"
        Me.rbASINDONo.Size = New System.Drawing.Size(39, 17)
        Me.rbASINDONo.TabIndex = 4
        Me.rbASINDONo.TabStop = True
        Me.rbASINDONo.Text = "No"
        Me.rbASINDONo.UseVisualStyleBackColor = True
        '
        'rbASINDOSi
        '
        Me.rbASINDOSi.AutoSize = True
        Me.rbASINDOSi.Location = New System.Drawing.Point(440, 15)
        Me.rbASINDOSi.Name = "rbASINDOSi"
        Me.rbASINDOSi.Size = New System.Drawing.Size(34, 17)
        Me.rbASINDOSi.TabIndex = 3
        Me.rbASINDOSi.TabStop = True
        Me.rbASINDOSi.Text = "Si"
        Me.rbASINDOSi.UseVisualStyleBackColor = True
        '
        'lblAPuedeBaja
        '
        Me.lblAPuedeBaja.AutoSize = True
        Me.lblAPuedeBaja.Location = New System.Drawing.Point(322, 17)
        Me.lblAPuedeBaja.Name = "lblAPuedeBaja"
        Me.lblAPuedeBaja.Size = New System.Drawing.Size(100, 13)
        Me.lblAPuedeBaja.TabIndex = 2
        Me.lblAPuedeBaja.Text = "Puede dar de baja :"
        '
        'dtAFechaBajaSINDO
        '
        Me.dtAFechaBajaSINDO.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtAFechaBajaSINDO.CustomFormat = ""
        Me.dtAFechaBajaSINDO.Enabled = False
        Me.dtAFechaBajaSINDO.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtAFechaBajaSINDO.Location = New System.Drawing.Point(129, 15)
        Me.dtAFechaBajaSINDO.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtAFechaBajaSINDO.Name = "dtAFechaBajaSINDO"
        Me.dtAFechaBajaSINDO.ShowUpDown = True
        Me.dtAFechaBajaSINDO.Size = New System.Drawing.Size(96, 20)
        Me.dtAFechaBajaSINDO.TabIndex = 1
        Me.dtAFechaBajaSINDO.Value = New Date(2003, 8, 12, 0, 0, 0, 0)
        '
        'lblAFechaBajaSINDO
        '
        Me.lblAFechaBajaSINDO.AutoSize = True
        Me.lblAFechaBajaSINDO.Location = New System.Drawing.Point(8, 17)
        Me.lblAFechaBajaSINDO.Name = "lblAFechaBajaSINDO"
        Me.lblAFechaBajaSINDO.Size = New System.Drawing.Size(104, 13)
        Me.lblAFechaBajaSINDO.TabIndex = 0
        Me.lblAFechaBajaSINDO.Text = "Fecha Baja SINDO :"
        '
        'gbACertificacionDerecho
        '
        Me.gbACertificacionDerecho.Controls.Add(Me.txtACertificacionDerecho)
        Me.gbACertificacionDerecho.Controls.Add(Me.lblACertifiacacionDerecho)
        Me.gbACertificacionDerecho.Location = New System.Drawing.Point(16, 428)
        Me.gbACertificacionDerecho.Name = "gbACertificacionDerecho"
        Me.gbACertificacionDerecho.Size = New System.Drawing.Size(632, 64)
        Me.gbACertificacionDerecho.TabIndex = 4
        Me.gbACertificacionDerecho.TabStop = False
        Me.gbACertificacionDerecho.Text = "Certificación de Derechos"
        '
        'txtACertificacionDerecho
        '
        Me.txtACertificacionDerecho.Location = New System.Drawing.Point(129, 26)
        Me.txtACertificacionDerecho.Name = "txtACertificacionDerecho"
        Me.txtACertificacionDerecho.ReadOnly = True
        Me.txtACertificacionDerecho.Size = New System.Drawing.Size(483, 20)
        Me.txtACertificacionDerecho.TabIndex = 1
        '
        'lblACertifiacacionDerecho
        '
        Me.lblACertifiacacionDerecho.AutoSize = True
        Me.lblACertifiacacionDerecho.Location = New System.Drawing.Point(8, 29)
        Me.lblACertifiacacionDerecho.Name = "lblACertifiacacionDerecho"
        Me.lblACertifiacacionDerecho.Size = New System.Drawing.Size(106, 13)
        Me.lblACertifiacacionDerecho.TabIndex = 0
        Me.lblACertifiacacionDerecho.Text = "Derecho al Servicio :"
        '
        'gbAAseguradoDomicilio
        '
        Me.gbAAseguradoDomicilio.Controls.Add(Me.cbAMunicipio)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblDelegacionMunicipio)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.cbAEntidadFederativa)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblAEntidadFederativa)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.txtAEmail)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblAEmail)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.txtATelefono)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblATelefono)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.txtAColonia)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblAColonia)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.txtACodigoPostal)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblACP)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.txtANumeroInterior)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblANumeroInterior)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.txtANumeroExterior)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblANumeroExterior)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.txtACalle)
        Me.gbAAseguradoDomicilio.Controls.Add(Me.lblACalle)
        Me.gbAAseguradoDomicilio.Location = New System.Drawing.Point(16, 272)
        Me.gbAAseguradoDomicilio.Name = "gbAAseguradoDomicilio"
        Me.gbAAseguradoDomicilio.Size = New System.Drawing.Size(632, 176)
        Me.gbAAseguradoDomicilio.TabIndex = 3
        Me.gbAAseguradoDomicilio.TabStop = False
        Me.gbAAseguradoDomicilio.Text = "Domicilio Tutor"
        '
        'cbAMunicipio
        '
        Me.cbAMunicipio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAMunicipio.FormattingEnabled = True
        Me.cbAMunicipio.Location = New System.Drawing.Point(398, 126)
        Me.cbAMunicipio.Name = "cbAMunicipio"
        Me.cbAMunicipio.Size = New System.Drawing.Size(214, 21)
        Me.cbAMunicipio.TabIndex = 17
        '
        'lblDelegacionMunicipio
        '
        Me.lblDelegacionMunicipio.Location = New System.Drawing.Point(317, 123)
        Me.lblDelegacionMunicipio.Name = "lblDelegacionMunicipio"
        Me.lblDelegacionMunicipio.Size = New System.Drawing.Size(76, 30)
        Me.lblDelegacionMunicipio.TabIndex = 16
        Me.lblDelegacionMunicipio.Text = "Municipio / Demarcación : "
        '
        'cbAEntidadFederativa
        '
        Me.cbAEntidadFederativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAEntidadFederativa.FormattingEnabled = True
        Me.cbAEntidadFederativa.Location = New System.Drawing.Point(114, 126)
        Me.cbAEntidadFederativa.Name = "cbAEntidadFederativa"
        Me.cbAEntidadFederativa.Size = New System.Drawing.Size(200, 21)
        Me.cbAEntidadFederativa.TabIndex = 15
        '
        'lblAEntidadFederativa
        '
        Me.lblAEntidadFederativa.AutoSize = True
        Me.lblAEntidadFederativa.Location = New System.Drawing.Point(8, 129)
        Me.lblAEntidadFederativa.Name = "lblAEntidadFederativa"
        Me.lblAEntidadFederativa.Size = New System.Drawing.Size(102, 13)
        Me.lblAEntidadFederativa.TabIndex = 14
        Me.lblAEntidadFederativa.Text = "Entidad Federativa :"
        '
        'txtAEmail
        '
        Me.txtAEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAEmail.Location = New System.Drawing.Point(312, 100)
        Me.txtAEmail.MaskSize = 60
        Me.txtAEmail.MaskType = IxdeVio.TextValidator.Types.Email
        Me.txtAEmail.MaxLength = 60
        Me.txtAEmail.Name = "txtAEmail"
        Me.txtAEmail.Pattern = ""
        Me.txtAEmail.Requerido = True
        Me.txtAEmail.Size = New System.Drawing.Size(300, 20)
        Me.txtAEmail.TabIndex = 13
        Me.txtAEmail.UpperCase = "True"
        '
        'lblAEmail
        '
        Me.lblAEmail.AutoSize = True
        Me.lblAEmail.Location = New System.Drawing.Point(212, 102)
        Me.lblAEmail.Name = "lblAEmail"
        Me.lblAEmail.Size = New System.Drawing.Size(100, 13)
        Me.lblAEmail.TabIndex = 12
        Me.lblAEmail.Text = "Correo Electrónico :"
        '
        'txtATelefono
        '
        Me.txtATelefono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtATelefono.Location = New System.Drawing.Point(98, 100)
        Me.txtATelefono.MaskSize = 30
        Me.txtATelefono.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtATelefono.MaxLength = 30
        Me.txtATelefono.Name = "txtATelefono"
        Me.txtATelefono.Pattern = Nothing
        Me.txtATelefono.Requerido = True
        Me.txtATelefono.Size = New System.Drawing.Size(107, 20)
        Me.txtATelefono.TabIndex = 11
        Me.txtATelefono.UpperCase = "True"
        '
        'lblATelefono
        '
        Me.lblATelefono.AutoSize = True
        Me.lblATelefono.Location = New System.Drawing.Point(8, 102)
        Me.lblATelefono.Name = "lblATelefono"
        Me.lblATelefono.Size = New System.Drawing.Size(49, 13)
        Me.lblATelefono.TabIndex = 10
        Me.lblATelefono.Text = "Teléfono"
        '
        'txtAColonia
        '
        Me.txtAColonia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAColonia.Location = New System.Drawing.Point(97, 74)
        Me.txtAColonia.MaskSize = 60
        Me.txtAColonia.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtAColonia.MaxLength = 60
        Me.txtAColonia.Name = "txtAColonia"
        Me.txtAColonia.Pattern = Nothing
        Me.txtAColonia.Requerido = True
        Me.txtAColonia.Size = New System.Drawing.Size(515, 20)
        Me.txtAColonia.TabIndex = 9
        Me.txtAColonia.UpperCase = "True"
        '
        'lblAColonia
        '
        Me.lblAColonia.AutoSize = True
        Me.lblAColonia.Location = New System.Drawing.Point(8, 76)
        Me.lblAColonia.Name = "lblAColonia"
        Me.lblAColonia.Size = New System.Drawing.Size(48, 13)
        Me.lblAColonia.TabIndex = 8
        Me.lblAColonia.Text = "Colonia :"
        '
        'txtACodigoPostal
        '
        Me.txtACodigoPostal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtACodigoPostal.Location = New System.Drawing.Point(516, 48)
        Me.txtACodigoPostal.MaskSize = 5
        Me.txtACodigoPostal.MaskType = IxdeVio.TextValidator.Types.CP
        Me.txtACodigoPostal.MaxLength = 5
        Me.txtACodigoPostal.Name = "txtACodigoPostal"
        Me.txtACodigoPostal.Pattern = Nothing
        Me.txtACodigoPostal.Requerido = True
        Me.txtACodigoPostal.Size = New System.Drawing.Size(96, 20)
        Me.txtACodigoPostal.TabIndex = 7
        Me.txtACodigoPostal.UpperCase = "True"
        '
        'lblACP
        '
        Me.lblACP.AutoSize = True
        Me.lblACP.Location = New System.Drawing.Point(484, 50)
        Me.lblACP.Name = "lblACP"
        Me.lblACP.Size = New System.Drawing.Size(33, 13)
        Me.lblACP.TabIndex = 6
        Me.lblACP.Text = "C.P. :"
        '
        'txtANumeroInterior
        '
        Me.txtANumeroInterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtANumeroInterior.Location = New System.Drawing.Point(345, 48)
        Me.txtANumeroInterior.MaskSize = 30
        Me.txtANumeroInterior.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtANumeroInterior.MaxLength = 30
        Me.txtANumeroInterior.Name = "txtANumeroInterior"
        Me.txtANumeroInterior.Pattern = Nothing
        Me.txtANumeroInterior.Requerido = False
        Me.txtANumeroInterior.Size = New System.Drawing.Size(136, 20)
        Me.txtANumeroInterior.TabIndex = 5
        Me.txtANumeroInterior.UpperCase = "True"
        '
        'lblANumeroInterior
        '
        Me.lblANumeroInterior.AutoSize = True
        Me.lblANumeroInterior.Location = New System.Drawing.Point(294, 50)
        Me.lblANumeroInterior.Name = "lblANumeroInterior"
        Me.lblANumeroInterior.Size = New System.Drawing.Size(56, 13)
        Me.lblANumeroInterior.TabIndex = 4
        Me.lblANumeroInterior.Text = "Num. Int. :"
        '
        'txtANumeroExterior
        '
        Me.txtANumeroExterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtANumeroExterior.Location = New System.Drawing.Point(98, 48)
        Me.txtANumeroExterior.MaskSize = 30
        Me.txtANumeroExterior.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtANumeroExterior.MaxLength = 30
        Me.txtANumeroExterior.Name = "txtANumeroExterior"
        Me.txtANumeroExterior.Pattern = Nothing
        Me.txtANumeroExterior.Requerido = True
        Me.txtANumeroExterior.Size = New System.Drawing.Size(188, 20)
        Me.txtANumeroExterior.TabIndex = 3
        Me.txtANumeroExterior.UpperCase = "True"
        '
        'lblANumeroExterior
        '
        Me.lblANumeroExterior.AutoSize = True
        Me.lblANumeroExterior.Location = New System.Drawing.Point(8, 50)
        Me.lblANumeroExterior.Name = "lblANumeroExterior"
        Me.lblANumeroExterior.Size = New System.Drawing.Size(59, 13)
        Me.lblANumeroExterior.TabIndex = 2
        Me.lblANumeroExterior.Text = "Num. Ext. :"
        '
        'txtACalle
        '
        Me.txtACalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtACalle.Location = New System.Drawing.Point(98, 22)
        Me.txtACalle.MaskSize = 60
        Me.txtACalle.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtACalle.MaxLength = 60
        Me.txtACalle.Name = "txtACalle"
        Me.txtACalle.Pattern = Nothing
        Me.txtACalle.Requerido = True
        Me.txtACalle.Size = New System.Drawing.Size(514, 20)
        Me.txtACalle.TabIndex = 1
        Me.txtACalle.UpperCase = "True"
        '
        'lblACalle
        '
        Me.lblACalle.AutoSize = True
        Me.lblACalle.Location = New System.Drawing.Point(8, 24)
        Me.lblACalle.Name = "lblACalle"
        Me.lblACalle.Size = New System.Drawing.Size(36, 13)
        Me.lblACalle.TabIndex = 0
        Me.lblACalle.Text = "Calle :"
        '
        'gbAAsegurado
        '
        Me.gbAAsegurado.Controls.Add(Me.picAsegurado)
        Me.gbAAsegurado.Controls.Add(Me.btnAFotoAsegurado)
        Me.gbAAsegurado.Controls.Add(Me.cbAUnidadMedica)
        Me.gbAAsegurado.Controls.Add(Me.lblAUnidadMedica)
        Me.gbAAsegurado.Controls.Add(Me.cbADelegacion)
        Me.gbAAsegurado.Controls.Add(Me.lblADelegacion)
        Me.gbAAsegurado.Controls.Add(Me.gbAGenero)
        Me.gbAAsegurado.Controls.Add(Me.cbAParentesco)
        Me.gbAAsegurado.Controls.Add(Me.lblAParentesco)
        Me.gbAAsegurado.Controls.Add(Me.txtACURP)
        Me.gbAAsegurado.Controls.Add(Me.lblACURP)
        Me.gbAAsegurado.Controls.Add(Me.cbAEstadoCivil)
        Me.gbAAsegurado.Controls.Add(Me.lblAEstadoCivil)
        Me.gbAAsegurado.Controls.Add(Me.txtANombre)
        Me.gbAAsegurado.Controls.Add(Me.lblANombre)
        Me.gbAAsegurado.Controls.Add(Me.txtAApellidoMaterno)
        Me.gbAAsegurado.Controls.Add(Me.lblAApellidoMaterno)
        Me.gbAAsegurado.Controls.Add(Me.txtAApellidoPaterno)
        Me.gbAAsegurado.Controls.Add(Me.lblAApellidoPaterno)
        Me.gbAAsegurado.Location = New System.Drawing.Point(16, 88)
        Me.gbAAsegurado.Name = "gbAAsegurado"
        Me.gbAAsegurado.Size = New System.Drawing.Size(632, 176)
        Me.gbAAsegurado.TabIndex = 2
        Me.gbAAsegurado.TabStop = False
        Me.gbAAsegurado.Text = "Datos Personales del Tutor"
        '
        'picAsegurado
        '
        Me.picAsegurado.Location = New System.Drawing.Point(512, 16)
        Me.picAsegurado.Name = "picAsegurado"
        Me.picAsegurado.Size = New System.Drawing.Size(100, 110)
        Me.picAsegurado.TabIndex = 18
        Me.picAsegurado.TabStop = False
        '
        'btnAFotoAsegurado
        '
        Me.btnAFotoAsegurado.Location = New System.Drawing.Point(522, 132)
        Me.btnAFotoAsegurado.Name = "btnAFotoAsegurado"
        Me.btnAFotoAsegurado.Size = New System.Drawing.Size(82, 24)
        Me.btnAFotoAsegurado.TabIndex = 17
        Me.btnAFotoAsegurado.Text = "Video"
        Me.btnAFotoAsegurado.UseVisualStyleBackColor = True
        '
        'cbAUnidadMedica
        '
        Me.cbAUnidadMedica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAUnidadMedica.FormattingEnabled = True
        Me.cbAUnidadMedica.Location = New System.Drawing.Point(97, 148)
        Me.cbAUnidadMedica.Name = "cbAUnidadMedica"
        Me.cbAUnidadMedica.Size = New System.Drawing.Size(296, 21)
        Me.cbAUnidadMedica.TabIndex = 16
        '
        'lblAUnidadMedica
        '
        Me.lblAUnidadMedica.AutoSize = True
        Me.lblAUnidadMedica.Location = New System.Drawing.Point(8, 151)
        Me.lblAUnidadMedica.Name = "lblAUnidadMedica"
        Me.lblAUnidadMedica.Size = New System.Drawing.Size(85, 13)
        Me.lblAUnidadMedica.TabIndex = 15
        Me.lblAUnidadMedica.Text = "Unidad Médica :"
        '
        'cbADelegacion
        '
        Me.cbADelegacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbADelegacion.FormattingEnabled = True
        Me.cbADelegacion.Location = New System.Drawing.Point(97, 121)
        Me.cbADelegacion.Name = "cbADelegacion"
        Me.cbADelegacion.Size = New System.Drawing.Size(296, 21)
        Me.cbADelegacion.TabIndex = 14
        '
        'lblADelegacion
        '
        Me.lblADelegacion.AutoSize = True
        Me.lblADelegacion.Location = New System.Drawing.Point(8, 124)
        Me.lblADelegacion.Name = "lblADelegacion"
        Me.lblADelegacion.Size = New System.Drawing.Size(67, 13)
        Me.lblADelegacion.TabIndex = 13
        Me.lblADelegacion.Text = "Delegación :"
        '
        'gbAGenero
        '
        Me.gbAGenero.Controls.Add(Me.rbAMasculino)
        Me.gbAGenero.Controls.Add(Me.rbAFemenino)
        Me.gbAGenero.Enabled = False
        Me.gbAGenero.Location = New System.Drawing.Point(400, 72)
        Me.gbAGenero.Name = "gbAGenero"
        Me.gbAGenero.Size = New System.Drawing.Size(96, 72)
        Me.gbAGenero.TabIndex = 12
        Me.gbAGenero.TabStop = False
        Me.gbAGenero.Text = "Género"
        '
        'rbAMasculino
        '
        Me.rbAMasculino.AutoSize = True
        Me.rbAMasculino.Location = New System.Drawing.Point(8, 40)
        Me.rbAMasculino.Name = "rbAMasculino"
        Me.rbAMasculino.Size = New System.Drawing.Size(73, 17)
        Me.rbAMasculino.TabIndex = 1
        Me.rbAMasculino.TabStop = True
        Me.rbAMasculino.Text = "Masculino"
        Me.rbAMasculino.UseVisualStyleBackColor = True
        '
        'rbAFemenino
        '
        Me.rbAFemenino.AutoSize = True
        Me.rbAFemenino.Location = New System.Drawing.Point(8, 16)
        Me.rbAFemenino.Name = "rbAFemenino"
        Me.rbAFemenino.Size = New System.Drawing.Size(71, 17)
        Me.rbAFemenino.TabIndex = 0
        Me.rbAFemenino.TabStop = True
        Me.rbAFemenino.Text = "Femenino"
        Me.rbAFemenino.UseVisualStyleBackColor = True
        '
        'cbAParentesco
        '
        Me.cbAParentesco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAParentesco.FormattingEnabled = True
        Me.cbAParentesco.Location = New System.Drawing.Point(98, 94)
        Me.cbAParentesco.Name = "cbAParentesco"
        Me.cbAParentesco.Size = New System.Drawing.Size(193, 21)
        Me.cbAParentesco.TabIndex = 11
        '
        'lblAParentesco
        '
        Me.lblAParentesco.AutoSize = True
        Me.lblAParentesco.Location = New System.Drawing.Point(8, 97)
        Me.lblAParentesco.Name = "lblAParentesco"
        Me.lblAParentesco.Size = New System.Drawing.Size(67, 13)
        Me.lblAParentesco.TabIndex = 10
        Me.lblAParentesco.Text = "Parentesco :"
        '
        'txtACURP
        '
        Me.txtACURP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtACURP.Location = New System.Drawing.Point(98, 68)
        Me.txtACURP.MaskSize = 18
        Me.txtACURP.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtACURP.MaxLength = 18
        Me.txtACURP.Name = "txtACURP"
        Me.txtACURP.Pattern = Nothing
        Me.txtACURP.Requerido = True
        Me.txtACURP.Size = New System.Drawing.Size(144, 20)
        Me.txtACURP.TabIndex = 9
        Me.txtACURP.UpperCase = "True"
        '
        'lblACURP
        '
        Me.lblACURP.AutoSize = True
        Me.lblACURP.Location = New System.Drawing.Point(8, 70)
        Me.lblACURP.Name = "lblACURP"
        Me.lblACURP.Size = New System.Drawing.Size(55, 13)
        Me.lblACURP.TabIndex = 8
        Me.lblACURP.Text = "C.U.R.P. :"
        '
        'cbAEstadoCivil
        '
        Me.cbAEstadoCivil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAEstadoCivil.FormattingEnabled = True
        Me.cbAEstadoCivil.Location = New System.Drawing.Point(339, 42)
        Me.cbAEstadoCivil.Name = "cbAEstadoCivil"
        Me.cbAEstadoCivil.Size = New System.Drawing.Size(160, 21)
        Me.cbAEstadoCivil.TabIndex = 7
        Me.cbAEstadoCivil.Visible = False
        '
        'lblAEstadoCivil
        '
        Me.lblAEstadoCivil.AutoSize = True
        Me.lblAEstadoCivil.Location = New System.Drawing.Point(248, 42)
        Me.lblAEstadoCivil.Name = "lblAEstadoCivil"
        Me.lblAEstadoCivil.Size = New System.Drawing.Size(68, 13)
        Me.lblAEstadoCivil.TabIndex = 6
        Me.lblAEstadoCivil.Text = "Estado Civil :"
        Me.lblAEstadoCivil.Visible = False
        '
        'txtANombre
        '
        Me.txtANombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtANombre.Location = New System.Drawing.Point(98, 42)
        Me.txtANombre.MaskSize = 27
        Me.txtANombre.MaskType = IxdeVio.TextValidator.Types.SoloLetras
        Me.txtANombre.MaxLength = 27
        Me.txtANombre.Name = "txtANombre"
        Me.txtANombre.Pattern = Nothing
        Me.txtANombre.Requerido = True
        Me.txtANombre.Size = New System.Drawing.Size(144, 20)
        Me.txtANombre.TabIndex = 5
        Me.txtANombre.UpperCase = "True"
        '
        'lblANombre
        '
        Me.lblANombre.AutoSize = True
        Me.lblANombre.Location = New System.Drawing.Point(8, 43)
        Me.lblANombre.Name = "lblANombre"
        Me.lblANombre.Size = New System.Drawing.Size(50, 13)
        Me.lblANombre.TabIndex = 4
        Me.lblANombre.Text = "Nombre :"
        '
        'txtAApellidoMaterno
        '
        Me.txtAApellidoMaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAApellidoMaterno.Location = New System.Drawing.Point(339, 16)
        Me.txtAApellidoMaterno.MaskSize = 27
        Me.txtAApellidoMaterno.MaskType = IxdeVio.TextValidator.Types.SoloLetras
        Me.txtAApellidoMaterno.MaxLength = 27
        Me.txtAApellidoMaterno.Name = "txtAApellidoMaterno"
        Me.txtAApellidoMaterno.Pattern = Nothing
        Me.txtAApellidoMaterno.Requerido = False
        Me.txtAApellidoMaterno.Size = New System.Drawing.Size(160, 20)
        Me.txtAApellidoMaterno.TabIndex = 3
        Me.txtAApellidoMaterno.UpperCase = "True"
        '
        'lblAApellidoMaterno
        '
        Me.lblAApellidoMaterno.AutoSize = True
        Me.lblAApellidoMaterno.Location = New System.Drawing.Point(248, 18)
        Me.lblAApellidoMaterno.Name = "lblAApellidoMaterno"
        Me.lblAApellidoMaterno.Size = New System.Drawing.Size(92, 13)
        Me.lblAApellidoMaterno.TabIndex = 2
        Me.lblAApellidoMaterno.Text = "Apellido Materno :"
        '
        'txtAApellidoPaterno
        '
        Me.txtAApellidoPaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAApellidoPaterno.Location = New System.Drawing.Point(98, 16)
        Me.txtAApellidoPaterno.MaskSize = 27
        Me.txtAApellidoPaterno.MaskType = IxdeVio.TextValidator.Types.SoloLetras
        Me.txtAApellidoPaterno.MaxLength = 27
        Me.txtAApellidoPaterno.Name = "txtAApellidoPaterno"
        Me.txtAApellidoPaterno.Pattern = Nothing
        Me.txtAApellidoPaterno.Requerido = True
        Me.txtAApellidoPaterno.Size = New System.Drawing.Size(144, 20)
        Me.txtAApellidoPaterno.TabIndex = 1
        Me.txtAApellidoPaterno.UpperCase = "True"
        '
        'lblAApellidoPaterno
        '
        Me.lblAApellidoPaterno.AutoSize = True
        Me.lblAApellidoPaterno.Location = New System.Drawing.Point(8, 18)
        Me.lblAApellidoPaterno.Name = "lblAApellidoPaterno"
        Me.lblAApellidoPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblAApellidoPaterno.TabIndex = 0
        Me.lblAApellidoPaterno.Text = "Apellido Paterno :"
        '
        'txtANSS
        '
        Me.txtANSS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtANSS.Location = New System.Drawing.Point(168, 56)
        Me.txtANSS.MaskSize = 11
        Me.txtANSS.MaskType = IxdeVio.TextValidator.Types.SSN
        Me.txtANSS.MaxLength = 11
        Me.txtANSS.Name = "txtANSS"
        Me.txtANSS.Pattern = Nothing
        Me.txtANSS.Requerido = True
        Me.txtANSS.Size = New System.Drawing.Size(128, 20)
        Me.txtANSS.TabIndex = 1
        Me.txtANSS.UpperCase = "True"
        '
        'lblANSS
        '
        Me.lblANSS.AutoSize = True
        Me.lblANSS.Location = New System.Drawing.Point(16, 58)
        Me.lblANSS.Name = "lblANSS"
        Me.lblANSS.Size = New System.Drawing.Size(148, 13)
        Me.lblANSS.TabIndex = 0
        Me.lblANSS.Text = "Número de Seguridad Social :"
        '
        'tbEmpresaAsegurado
        '
        Me.tbEmpresaAsegurado.BackColor = System.Drawing.Color.White
        Me.tbEmpresaAsegurado.Controls.Add(Me.gbESINDO)
        Me.tbEmpresaAsegurado.Controls.Add(Me.gbECertificacionDerecho)
        Me.tbEmpresaAsegurado.Controls.Add(Me.gbEEmpresa)
        Me.tbEmpresaAsegurado.Location = New System.Drawing.Point(4, 22)
        Me.tbEmpresaAsegurado.Name = "tbEmpresaAsegurado"
        Me.tbEmpresaAsegurado.Size = New System.Drawing.Size(794, 547)
        Me.tbEmpresaAsegurado.TabIndex = 3
        Me.tbEmpresaAsegurado.Text = "Empresa Tutor"
        Me.tbEmpresaAsegurado.UseVisualStyleBackColor = True
        '
        'gbESINDO
        '
        Me.gbESINDO.Controls.Add(Me.rbESINDONo)
        Me.gbESINDO.Controls.Add(Me.rbESINDOSi)
        Me.gbESINDO.Controls.Add(Me.lblEPuedeBaja)
        Me.gbESINDO.Controls.Add(Me.dtEFechaBajaSINDO)
        Me.gbESINDO.Controls.Add(Me.lblEFechaBajaSINDO)
        Me.gbESINDO.Location = New System.Drawing.Point(8, 360)
        Me.gbESINDO.Name = "gbESINDO"
        Me.gbESINDO.Size = New System.Drawing.Size(608, 42)
        Me.gbESINDO.TabIndex = 2
        Me.gbESINDO.TabStop = False
        Me.gbESINDO.Visible = False
        '
        'rbESINDONo
        '
        Me.rbESINDONo.AutoSize = True
        Me.rbESINDONo.Location = New System.Drawing.Point(496, 15)
        Me.rbESINDONo.Name = "rbESINDONo"
        Me.rbESINDONo.Size = New System.Drawing.Size(39, 17)
        Me.rbESINDONo.TabIndex = 4
        Me.rbESINDONo.TabStop = True
        Me.rbESINDONo.Text = "No"
        Me.rbESINDONo.UseVisualStyleBackColor = True
        '
        'rbESINDOSi
        '
        Me.rbESINDOSi.AutoSize = True
        Me.rbESINDOSi.Location = New System.Drawing.Point(440, 15)
        Me.rbESINDOSi.Name = "rbESINDOSi"
        Me.rbESINDOSi.Size = New System.Drawing.Size(34, 17)
        Me.rbESINDOSi.TabIndex = 3
        Me.rbESINDOSi.TabStop = True
        Me.rbESINDOSi.Text = "Si"
        Me.rbESINDOSi.UseVisualStyleBackColor = True
        '
        'lblEPuedeBaja
        '
        Me.lblEPuedeBaja.AutoSize = True
        Me.lblEPuedeBaja.Location = New System.Drawing.Point(320, 15)
        Me.lblEPuedeBaja.Name = "lblEPuedeBaja"
        Me.lblEPuedeBaja.Size = New System.Drawing.Size(100, 13)
        Me.lblEPuedeBaja.TabIndex = 2
        Me.lblEPuedeBaja.Text = "Puede dar de baja :"
        '
        'dtEFechaBajaSINDO
        '
        Me.dtEFechaBajaSINDO.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtEFechaBajaSINDO.CustomFormat = ""
        Me.dtEFechaBajaSINDO.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEFechaBajaSINDO.Location = New System.Drawing.Point(128, 15)
        Me.dtEFechaBajaSINDO.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtEFechaBajaSINDO.Name = "dtEFechaBajaSINDO"
        Me.dtEFechaBajaSINDO.ShowUpDown = True
        Me.dtEFechaBajaSINDO.Size = New System.Drawing.Size(96, 20)
        Me.dtEFechaBajaSINDO.TabIndex = 1
        Me.dtEFechaBajaSINDO.Value = New Date(2003, 8, 12, 0, 0, 0, 0)
        '
        'lblEFechaBajaSINDO
        '
        Me.lblEFechaBajaSINDO.AutoSize = True
        Me.lblEFechaBajaSINDO.Location = New System.Drawing.Point(16, 15)
        Me.lblEFechaBajaSINDO.Name = "lblEFechaBajaSINDO"
        Me.lblEFechaBajaSINDO.Size = New System.Drawing.Size(104, 13)
        Me.lblEFechaBajaSINDO.TabIndex = 0
        Me.lblEFechaBajaSINDO.Text = "Fecha Baja SINDO :"
        '
        'gbECertificacionDerecho
        '
        Me.gbECertificacionDerecho.Controls.Add(Me.txtECertificacionDerecho)
        Me.gbECertificacionDerecho.Controls.Add(Me.lblECertifiacacionDerecho)
        Me.gbECertificacionDerecho.Location = New System.Drawing.Point(8, 316)
        Me.gbECertificacionDerecho.Name = "gbECertificacionDerecho"
        Me.gbECertificacionDerecho.Size = New System.Drawing.Size(608, 44)
        Me.gbECertificacionDerecho.TabIndex = 1
        Me.gbECertificacionDerecho.TabStop = False
        Me.gbECertificacionDerecho.Text = "Certificación de Derechos"
        Me.gbECertificacionDerecho.Visible = False
        '
        'txtECertificacionDerecho
        '
        Me.txtECertificacionDerecho.Location = New System.Drawing.Point(129, 16)
        Me.txtECertificacionDerecho.Name = "txtECertificacionDerecho"
        Me.txtECertificacionDerecho.ReadOnly = True
        Me.txtECertificacionDerecho.Size = New System.Drawing.Size(400, 20)
        Me.txtECertificacionDerecho.TabIndex = 1
        '
        'lblECertifiacacionDerecho
        '
        Me.lblECertifiacacionDerecho.AutoSize = True
        Me.lblECertifiacacionDerecho.Location = New System.Drawing.Point(16, 16)
        Me.lblECertifiacacionDerecho.Name = "lblECertifiacacionDerecho"
        Me.lblECertifiacacionDerecho.Size = New System.Drawing.Size(106, 13)
        Me.lblECertifiacacionDerecho.TabIndex = 0
        Me.lblECertifiacacionDerecho.Text = "Derecho al Servicio :"
        '
        'gbEEmpresa
        '
        Me.gbEEmpresa.Controls.Add(Me.txtEHorarioObservaciones)
        Me.gbEEmpresa.Controls.Add(Me.lblEHorarioObservaciones)
        Me.gbEEmpresa.Controls.Add(Me.lblFormatoHoraFin)
        Me.gbEEmpresa.Controls.Add(Me.lblFormatoHoraIni)
        Me.gbEEmpresa.Controls.Add(Me.lblEHorarioFin)
        Me.gbEEmpresa.Controls.Add(Me.txtEHorarioFin)
        Me.gbEEmpresa.Controls.Add(Me.lblEHorarioIni)
        Me.gbEEmpresa.Controls.Add(Me.txtEHorarioInicio)
        Me.gbEEmpresa.Controls.Add(Me.lblEHorarioTrab)
        Me.gbEEmpresa.Controls.Add(Me.cbEMunicipio)
        Me.gbEEmpresa.Controls.Add(Me.lblEDelegacionMunicipio)
        Me.gbEEmpresa.Controls.Add(Me.cbEEntidadFederativa)
        Me.gbEEmpresa.Controls.Add(Me.lblEEntidadFederativa)
        Me.gbEEmpresa.Controls.Add(Me.txtEColonia)
        Me.gbEEmpresa.Controls.Add(Me.lblEColonia)
        Me.gbEEmpresa.Controls.Add(Me.txtECodigoPostal)
        Me.gbEEmpresa.Controls.Add(Me.lblECP)
        Me.gbEEmpresa.Controls.Add(Me.txtENumeroInterior)
        Me.gbEEmpresa.Controls.Add(Me.lblENumeroInterior)
        Me.gbEEmpresa.Controls.Add(Me.txtENumeroExterior)
        Me.gbEEmpresa.Controls.Add(Me.lblENumExterior)
        Me.gbEEmpresa.Controls.Add(Me.txtECalle)
        Me.gbEEmpresa.Controls.Add(Me.lblECalle)
        Me.gbEEmpresa.Controls.Add(Me.txtEExtension)
        Me.gbEEmpresa.Controls.Add(Me.lblEExtension)
        Me.gbEEmpresa.Controls.Add(Me.txtETelefono)
        Me.gbEEmpresa.Controls.Add(Me.lblETelefono)
        Me.gbEEmpresa.Controls.Add(Me.txtEPuesto)
        Me.gbEEmpresa.Controls.Add(Me.lblEPuesto)
        Me.gbEEmpresa.Controls.Add(Me.txtEModalidad)
        Me.gbEEmpresa.Controls.Add(Me.lblEModalidad)
        Me.gbEEmpresa.Controls.Add(Me.txtEMatricula)
        Me.gbEEmpresa.Controls.Add(Me.lblEMatricula)
        Me.gbEEmpresa.Controls.Add(Me.txtECveAdscripcion)
        Me.gbEEmpresa.Controls.Add(Me.lblACveDesscripcion)
        Me.gbEEmpresa.Controls.Add(Me.txtERazonSocial)
        Me.gbEEmpresa.Controls.Add(Me.lblERazonSocial)
        Me.gbEEmpresa.Controls.Add(Me.txtERegistroPatronal)
        Me.gbEEmpresa.Controls.Add(Me.lblERegistroPatronal)
        Me.gbEEmpresa.Location = New System.Drawing.Point(8, 16)
        Me.gbEEmpresa.Name = "gbEEmpresa"
        Me.gbEEmpresa.Size = New System.Drawing.Size(608, 298)
        Me.gbEEmpresa.TabIndex = 0
        Me.gbEEmpresa.TabStop = False
        Me.gbEEmpresa.Text = "Empresa"
        '
        'txtEHorarioObservaciones
        '
        Me.txtEHorarioObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEHorarioObservaciones.Location = New System.Drawing.Point(112, 272)
        Me.txtEHorarioObservaciones.MaskSize = 200
        Me.txtEHorarioObservaciones.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEHorarioObservaciones.MaxLength = 200
        Me.txtEHorarioObservaciones.Multiline = True
        Me.txtEHorarioObservaciones.Name = "txtEHorarioObservaciones"
        Me.txtEHorarioObservaciones.Pattern = Nothing
        Me.txtEHorarioObservaciones.Requerido = False
        Me.txtEHorarioObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEHorarioObservaciones.Size = New System.Drawing.Size(472, 20)
        Me.txtEHorarioObservaciones.TabIndex = 38
        Me.txtEHorarioObservaciones.UpperCase = "True"
        Me.txtEHorarioObservaciones.Visible = False
        '
        'lblEHorarioObservaciones
        '
        Me.lblEHorarioObservaciones.Location = New System.Drawing.Point(16, 266)
        Me.lblEHorarioObservaciones.Name = "lblEHorarioObservaciones"
        Me.lblEHorarioObservaciones.Size = New System.Drawing.Size(96, 29)
        Me.lblEHorarioObservaciones.TabIndex = 37
        Me.lblEHorarioObservaciones.Text = "Observaciones de Horario :"
        Me.lblEHorarioObservaciones.Visible = False
        '
        'lblFormatoHoraFin
        '
        Me.lblFormatoHoraFin.AutoSize = True
        Me.lblFormatoHoraFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatoHoraFin.Location = New System.Drawing.Point(245, 260)
        Me.lblFormatoHoraFin.Name = "lblFormatoHoraFin"
        Me.lblFormatoHoraFin.Size = New System.Drawing.Size(34, 12)
        Me.lblFormatoHoraFin.TabIndex = 36
        Me.lblFormatoHoraFin.Text = "hh:mm"
        Me.lblFormatoHoraFin.Visible = False
        '
        'lblFormatoHoraIni
        '
        Me.lblFormatoHoraIni.AutoSize = True
        Me.lblFormatoHoraIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatoHoraIni.Location = New System.Drawing.Point(152, 260)
        Me.lblFormatoHoraIni.Name = "lblFormatoHoraIni"
        Me.lblFormatoHoraIni.Size = New System.Drawing.Size(34, 12)
        Me.lblFormatoHoraIni.TabIndex = 35
        Me.lblFormatoHoraIni.Text = "hh:mm"
        Me.lblFormatoHoraIni.Visible = False
        '
        'lblEHorarioFin
        '
        Me.lblEHorarioFin.AutoSize = True
        Me.lblEHorarioFin.Location = New System.Drawing.Point(284, 248)
        Me.lblEHorarioFin.Name = "lblEHorarioFin"
        Me.lblEHorarioFin.Size = New System.Drawing.Size(24, 13)
        Me.lblEHorarioFin.TabIndex = 34
        Me.lblEHorarioFin.Text = "hrs."
        Me.lblEHorarioFin.Visible = False
        '
        'txtEHorarioFin
        '
        Me.txtEHorarioFin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEHorarioFin.Location = New System.Drawing.Point(242, 240)
        Me.txtEHorarioFin.MaskSize = 5
        Me.txtEHorarioFin.MaskType = IxdeVio.TextValidator.Types.Hora24
        Me.txtEHorarioFin.MaxLength = 5
        Me.txtEHorarioFin.Name = "txtEHorarioFin"
        Me.txtEHorarioFin.Pattern = Nothing
        Me.txtEHorarioFin.Requerido = False
        Me.txtEHorarioFin.Size = New System.Drawing.Size(40, 20)
        Me.txtEHorarioFin.TabIndex = 33
        Me.txtEHorarioFin.UpperCase = "True"
        Me.txtEHorarioFin.Visible = False
        '
        'lblEHorarioIni
        '
        Me.lblEHorarioIni.AutoSize = True
        Me.lblEHorarioIni.Location = New System.Drawing.Point(191, 248)
        Me.lblEHorarioIni.Name = "lblEHorarioIni"
        Me.lblEHorarioIni.Size = New System.Drawing.Size(52, 13)
        Me.lblEHorarioIni.TabIndex = 32
        Me.lblEHorarioIni.Text = "hrs a las :"
        Me.lblEHorarioIni.Visible = False
        '
        'txtEHorarioInicio
        '
        Me.txtEHorarioInicio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEHorarioInicio.Location = New System.Drawing.Point(149, 240)
        Me.txtEHorarioInicio.MaskSize = 5
        Me.txtEHorarioInicio.MaskType = IxdeVio.TextValidator.Types.Hora24
        Me.txtEHorarioInicio.MaxLength = 5
        Me.txtEHorarioInicio.Name = "txtEHorarioInicio"
        Me.txtEHorarioInicio.Pattern = Nothing
        Me.txtEHorarioInicio.Requerido = False
        Me.txtEHorarioInicio.Size = New System.Drawing.Size(40, 20)
        Me.txtEHorarioInicio.TabIndex = 31
        Me.txtEHorarioInicio.UpperCase = "True"
        Me.txtEHorarioInicio.Visible = False
        '
        'lblEHorarioTrab
        '
        Me.lblEHorarioTrab.AutoSize = True
        Me.lblEHorarioTrab.Location = New System.Drawing.Point(16, 248)
        Me.lblEHorarioTrab.Name = "lblEHorarioTrab"
        Me.lblEHorarioTrab.Size = New System.Drawing.Size(132, 13)
        Me.lblEHorarioTrab.TabIndex = 30
        Me.lblEHorarioTrab.Text = "Horario de Trabajo de las :"
        Me.lblEHorarioTrab.Visible = False
        '
        'cbEMunicipio
        '
        Me.cbEMunicipio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEMunicipio.FormattingEnabled = True
        Me.cbEMunicipio.Location = New System.Drawing.Point(396, 216)
        Me.cbEMunicipio.Name = "cbEMunicipio"
        Me.cbEMunicipio.Size = New System.Drawing.Size(196, 21)
        Me.cbEMunicipio.TabIndex = 12
        '
        'lblEDelegacionMunicipio
        '
        Me.lblEDelegacionMunicipio.Location = New System.Drawing.Point(321, 211)
        Me.lblEDelegacionMunicipio.Name = "lblEDelegacionMunicipio"
        Me.lblEDelegacionMunicipio.Size = New System.Drawing.Size(79, 30)
        Me.lblEDelegacionMunicipio.TabIndex = 28
        Me.lblEDelegacionMunicipio.Text = "Municipio / Demarcación :"
        '
        'cbEEntidadFederativa
        '
        Me.cbEEntidadFederativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEEntidadFederativa.FormattingEnabled = True
        Me.cbEEntidadFederativa.Location = New System.Drawing.Point(119, 216)
        Me.cbEEntidadFederativa.Name = "cbEEntidadFederativa"
        Me.cbEEntidadFederativa.Size = New System.Drawing.Size(200, 21)
        Me.cbEEntidadFederativa.TabIndex = 11
        '
        'lblEEntidadFederativa
        '
        Me.lblEEntidadFederativa.AutoSize = True
        Me.lblEEntidadFederativa.Location = New System.Drawing.Point(16, 218)
        Me.lblEEntidadFederativa.Name = "lblEEntidadFederativa"
        Me.lblEEntidadFederativa.Size = New System.Drawing.Size(102, 13)
        Me.lblEEntidadFederativa.TabIndex = 26
        Me.lblEEntidadFederativa.Text = "Entidad Federativa :"
        '
        'txtEColonia
        '
        Me.txtEColonia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEColonia.Location = New System.Drawing.Point(112, 185)
        Me.txtEColonia.MaskSize = 60
        Me.txtEColonia.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEColonia.MaxLength = 60
        Me.txtEColonia.Name = "txtEColonia"
        Me.txtEColonia.Pattern = Nothing
        Me.txtEColonia.Requerido = True
        Me.txtEColonia.Size = New System.Drawing.Size(480, 20)
        Me.txtEColonia.TabIndex = 10
        Me.txtEColonia.UpperCase = "True"
        '
        'lblEColonia
        '
        Me.lblEColonia.AutoSize = True
        Me.lblEColonia.Location = New System.Drawing.Point(16, 185)
        Me.lblEColonia.Name = "lblEColonia"
        Me.lblEColonia.Size = New System.Drawing.Size(48, 13)
        Me.lblEColonia.TabIndex = 24
        Me.lblEColonia.Text = "Colonia :"
        '
        'txtECodigoPostal
        '
        Me.txtECodigoPostal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtECodigoPostal.Location = New System.Drawing.Point(523, 157)
        Me.txtECodigoPostal.MaskSize = 5
        Me.txtECodigoPostal.MaskType = IxdeVio.TextValidator.Types.CP
        Me.txtECodigoPostal.MaxLength = 5
        Me.txtECodigoPostal.Name = "txtECodigoPostal"
        Me.txtECodigoPostal.Pattern = Nothing
        Me.txtECodigoPostal.Requerido = True
        Me.txtECodigoPostal.Size = New System.Drawing.Size(70, 20)
        Me.txtECodigoPostal.TabIndex = 9
        Me.txtECodigoPostal.UpperCase = "True"
        '
        'lblECP
        '
        Me.lblECP.AutoSize = True
        Me.lblECP.Location = New System.Drawing.Point(490, 159)
        Me.lblECP.Name = "lblECP"
        Me.lblECP.Size = New System.Drawing.Size(33, 13)
        Me.lblECP.TabIndex = 22
        Me.lblECP.Text = "C.P. :"
        '
        'txtENumeroInterior
        '
        Me.txtENumeroInterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtENumeroInterior.Location = New System.Drawing.Point(353, 157)
        Me.txtENumeroInterior.MaskSize = 30
        Me.txtENumeroInterior.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtENumeroInterior.MaxLength = 30
        Me.txtENumeroInterior.Name = "txtENumeroInterior"
        Me.txtENumeroInterior.Pattern = Nothing
        Me.txtENumeroInterior.Requerido = False
        Me.txtENumeroInterior.Size = New System.Drawing.Size(136, 20)
        Me.txtENumeroInterior.TabIndex = 8
        Me.txtENumeroInterior.UpperCase = "True"
        '
        'lblENumeroInterior
        '
        Me.lblENumeroInterior.AutoSize = True
        Me.lblENumeroInterior.Location = New System.Drawing.Point(296, 159)
        Me.lblENumeroInterior.Name = "lblENumeroInterior"
        Me.lblENumeroInterior.Size = New System.Drawing.Size(56, 13)
        Me.lblENumeroInterior.TabIndex = 20
        Me.lblENumeroInterior.Text = "Num. Int. :"
        '
        'txtENumeroExterior
        '
        Me.txtENumeroExterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtENumeroExterior.Location = New System.Drawing.Point(112, 157)
        Me.txtENumeroExterior.MaskSize = 30
        Me.txtENumeroExterior.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtENumeroExterior.MaxLength = 30
        Me.txtENumeroExterior.Name = "txtENumeroExterior"
        Me.txtENumeroExterior.Pattern = Nothing
        Me.txtENumeroExterior.Requerido = True
        Me.txtENumeroExterior.Size = New System.Drawing.Size(184, 20)
        Me.txtENumeroExterior.TabIndex = 7
        Me.txtENumeroExterior.UpperCase = "True"
        '
        'lblENumExterior
        '
        Me.lblENumExterior.AutoSize = True
        Me.lblENumExterior.Location = New System.Drawing.Point(16, 159)
        Me.lblENumExterior.Name = "lblENumExterior"
        Me.lblENumExterior.Size = New System.Drawing.Size(59, 13)
        Me.lblENumExterior.TabIndex = 18
        Me.lblENumExterior.Text = "Num. Ext. :"
        '
        'txtECalle
        '
        Me.txtECalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtECalle.Location = New System.Drawing.Point(112, 128)
        Me.txtECalle.MaskSize = 60
        Me.txtECalle.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtECalle.MaxLength = 60
        Me.txtECalle.Name = "txtECalle"
        Me.txtECalle.Pattern = Nothing
        Me.txtECalle.Requerido = True
        Me.txtECalle.Size = New System.Drawing.Size(480, 20)
        Me.txtECalle.TabIndex = 6
        Me.txtECalle.UpperCase = "True"
        '
        'lblECalle
        '
        Me.lblECalle.AutoSize = True
        Me.lblECalle.Location = New System.Drawing.Point(16, 128)
        Me.lblECalle.Name = "lblECalle"
        Me.lblECalle.Size = New System.Drawing.Size(36, 13)
        Me.lblECalle.TabIndex = 16
        Me.lblECalle.Text = "Calle :"
        '
        'txtEExtension
        '
        Me.txtEExtension.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEExtension.Location = New System.Drawing.Point(285, 74)
        Me.txtEExtension.MaskSize = 10
        Me.txtEExtension.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEExtension.MaxLength = 10
        Me.txtEExtension.Name = "txtEExtension"
        Me.txtEExtension.Pattern = Nothing
        Me.txtEExtension.Requerido = False
        Me.txtEExtension.Size = New System.Drawing.Size(72, 20)
        Me.txtEExtension.TabIndex = 4
        Me.txtEExtension.UpperCase = "True"
        '
        'lblEExtension
        '
        Me.lblEExtension.AutoSize = True
        Me.lblEExtension.Location = New System.Drawing.Point(249, 77)
        Me.lblEExtension.Name = "lblEExtension"
        Me.lblEExtension.Size = New System.Drawing.Size(36, 13)
        Me.lblEExtension.TabIndex = 14
        Me.lblEExtension.Text = "Exts. :"
        '
        'txtETelefono
        '
        Me.txtETelefono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtETelefono.Location = New System.Drawing.Point(112, 74)
        Me.txtETelefono.MaskSize = 30
        Me.txtETelefono.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtETelefono.MaxLength = 30
        Me.txtETelefono.Name = "txtETelefono"
        Me.txtETelefono.Pattern = Nothing
        Me.txtETelefono.Requerido = True
        Me.txtETelefono.Size = New System.Drawing.Size(136, 20)
        Me.txtETelefono.TabIndex = 3
        Me.txtETelefono.UpperCase = "True"
        '
        'lblETelefono
        '
        Me.lblETelefono.AutoSize = True
        Me.lblETelefono.Location = New System.Drawing.Point(17, 74)
        Me.lblETelefono.Name = "lblETelefono"
        Me.lblETelefono.Size = New System.Drawing.Size(55, 13)
        Me.lblETelefono.TabIndex = 12
        Me.lblETelefono.Text = "Teléfono :"
        '
        'txtEPuesto
        '
        Me.txtEPuesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEPuesto.Location = New System.Drawing.Point(112, 120)
        Me.txtEPuesto.MaskSize = 40
        Me.txtEPuesto.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEPuesto.MaxLength = 40
        Me.txtEPuesto.Name = "txtEPuesto"
        Me.txtEPuesto.Pattern = Nothing
        Me.txtEPuesto.Requerido = False
        Me.txtEPuesto.Size = New System.Drawing.Size(184, 20)
        Me.txtEPuesto.TabIndex = 11
        Me.txtEPuesto.UpperCase = "True"
        Me.txtEPuesto.Visible = False
        '
        'lblEPuesto
        '
        Me.lblEPuesto.AutoSize = True
        Me.lblEPuesto.Location = New System.Drawing.Point(16, 120)
        Me.lblEPuesto.Name = "lblEPuesto"
        Me.lblEPuesto.Size = New System.Drawing.Size(46, 13)
        Me.lblEPuesto.TabIndex = 10
        Me.lblEPuesto.Text = "Puesto :"
        Me.lblEPuesto.Visible = False
        '
        'txtEModalidad
        '
        Me.txtEModalidad.Location = New System.Drawing.Point(112, 100)
        Me.txtEModalidad.Name = "txtEModalidad"
        Me.txtEModalidad.ReadOnly = True
        Me.txtEModalidad.Size = New System.Drawing.Size(392, 20)
        Me.txtEModalidad.TabIndex = 20
        '
        'lblEModalidad
        '
        Me.lblEModalidad.AutoSize = True
        Me.lblEModalidad.Location = New System.Drawing.Point(16, 100)
        Me.lblEModalidad.Name = "lblEModalidad"
        Me.lblEModalidad.Size = New System.Drawing.Size(62, 13)
        Me.lblEModalidad.TabIndex = 8
        Me.lblEModalidad.Text = "Modalidad :"
        '
        'txtEMatricula
        '
        Me.txtEMatricula.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEMatricula.Enabled = False
        Me.txtEMatricula.Location = New System.Drawing.Point(416, 74)
        Me.txtEMatricula.MaskSize = 11
        Me.txtEMatricula.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEMatricula.Name = "txtEMatricula"
        Me.txtEMatricula.Pattern = Nothing
        Me.txtEMatricula.Requerido = False
        Me.txtEMatricula.Size = New System.Drawing.Size(176, 20)
        Me.txtEMatricula.TabIndex = 5
        Me.txtEMatricula.UpperCase = "True"
        '
        'lblEMatricula
        '
        Me.lblEMatricula.AutoSize = True
        Me.lblEMatricula.Location = New System.Drawing.Point(356, 77)
        Me.lblEMatricula.Name = "lblEMatricula"
        Me.lblEMatricula.Size = New System.Drawing.Size(58, 13)
        Me.lblEMatricula.TabIndex = 6
        Me.lblEMatricula.Text = "Matrícula :"
        '
        'txtECveAdscripcion
        '
        Me.txtECveAdscripcion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtECveAdscripcion.Enabled = False
        Me.txtECveAdscripcion.Location = New System.Drawing.Point(112, 72)
        Me.txtECveAdscripcion.MaskSize = 15
        Me.txtECveAdscripcion.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtECveAdscripcion.Name = "txtECveAdscripcion"
        Me.txtECveAdscripcion.Pattern = Nothing
        Me.txtECveAdscripcion.Requerido = False
        Me.txtECveAdscripcion.Size = New System.Drawing.Size(184, 20)
        Me.txtECveAdscripcion.TabIndex = 5
        Me.txtECveAdscripcion.UpperCase = "True"
        Me.txtECveAdscripcion.Visible = False
        '
        'lblACveDesscripcion
        '
        Me.lblACveDesscripcion.Location = New System.Drawing.Point(16, 64)
        Me.lblACveDesscripcion.Name = "lblACveDesscripcion"
        Me.lblACveDesscripcion.Size = New System.Drawing.Size(88, 26)
        Me.lblACveDesscripcion.TabIndex = 4
        Me.lblACveDesscripcion.Text = "Clave de Adscripción :"
        Me.lblACveDesscripcion.Visible = False
        '
        'txtERazonSocial
        '
        Me.txtERazonSocial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtERazonSocial.Location = New System.Drawing.Point(112, 48)
        Me.txtERazonSocial.MaskSize = 80
        Me.txtERazonSocial.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtERazonSocial.MaxLength = 80
        Me.txtERazonSocial.Name = "txtERazonSocial"
        Me.txtERazonSocial.Pattern = Nothing
        Me.txtERazonSocial.Requerido = True
        Me.txtERazonSocial.Size = New System.Drawing.Size(480, 20)
        Me.txtERazonSocial.TabIndex = 2
        Me.txtERazonSocial.UpperCase = "True"
        '
        'lblERazonSocial
        '
        Me.lblERazonSocial.AutoSize = True
        Me.lblERazonSocial.Location = New System.Drawing.Point(16, 50)
        Me.lblERazonSocial.Name = "lblERazonSocial"
        Me.lblERazonSocial.Size = New System.Drawing.Size(76, 13)
        Me.lblERazonSocial.TabIndex = 2
        Me.lblERazonSocial.Text = "Razón Social :"
        '
        'txtERegistroPatronal
        '
        Me.txtERegistroPatronal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtERegistroPatronal.Location = New System.Drawing.Point(112, 24)
        Me.txtERegistroPatronal.MaskSize = 11
        Me.txtERegistroPatronal.MaskType = IxdeVio.TextValidator.Types.NRP
        Me.txtERegistroPatronal.MaxLength = 11
        Me.txtERegistroPatronal.Name = "txtERegistroPatronal"
        Me.txtERegistroPatronal.Pattern = Nothing
        Me.txtERegistroPatronal.Requerido = True
        Me.txtERegistroPatronal.Size = New System.Drawing.Size(136, 20)
        Me.txtERegistroPatronal.TabIndex = 1
        Me.txtERegistroPatronal.UpperCase = "True"
        '
        'lblERegistroPatronal
        '
        Me.lblERegistroPatronal.AutoSize = True
        Me.lblERegistroPatronal.Location = New System.Drawing.Point(16, 24)
        Me.lblERegistroPatronal.Name = "lblERegistroPatronal"
        Me.lblERegistroPatronal.Size = New System.Drawing.Size(94, 13)
        Me.lblERegistroPatronal.TabIndex = 0
        Me.lblERegistroPatronal.Text = "Registro Patronal :"
        '
        'tbHuellaAsegurado
        '
        Me.tbHuellaAsegurado.BackColor = System.Drawing.Color.White
        Me.tbHuellaAsegurado.Controls.Add(Me.pnBotonesHuella)
        Me.tbHuellaAsegurado.Controls.Add(Me.lblMensajeHuella)
        Me.tbHuellaAsegurado.Controls.Add(Me.gbHuellaDigital)
        Me.tbHuellaAsegurado.Controls.Add(Me.gbDgvHuella)
        Me.tbHuellaAsegurado.Location = New System.Drawing.Point(4, 22)
        Me.tbHuellaAsegurado.Name = "tbHuellaAsegurado"
        Me.tbHuellaAsegurado.Padding = New System.Windows.Forms.Padding(3)
        Me.tbHuellaAsegurado.Size = New System.Drawing.Size(794, 547)
        Me.tbHuellaAsegurado.TabIndex = 4
        Me.tbHuellaAsegurado.Text = "Huella Tutor"
        '
        'pnBotonesHuella
        '
        Me.pnBotonesHuella.Controls.Add(Me.btnCancelarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnAceptarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnEliminarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnModificarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnAgregarHuella)
        Me.pnBotonesHuella.Location = New System.Drawing.Point(9, 281)
        Me.pnBotonesHuella.Name = "pnBotonesHuella"
        Me.pnBotonesHuella.Size = New System.Drawing.Size(595, 35)
        Me.pnBotonesHuella.TabIndex = 8
        '
        'btnCancelarHuella
        '
        Me.btnCancelarHuella.Location = New System.Drawing.Point(508, 6)
        Me.btnCancelarHuella.Name = "btnCancelarHuella"
        Me.btnCancelarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnCancelarHuella.TabIndex = 4
        Me.btnCancelarHuella.Text = "&Cancelar"
        Me.btnCancelarHuella.UseVisualStyleBackColor = True
        '
        'btnAceptarHuella
        '
        Me.btnAceptarHuella.Location = New System.Drawing.Point(430, 6)
        Me.btnAceptarHuella.Name = "btnAceptarHuella"
        Me.btnAceptarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnAceptarHuella.TabIndex = 3
        Me.btnAceptarHuella.Text = "&Aceptar"
        Me.btnAceptarHuella.UseVisualStyleBackColor = True
        '
        'btnEliminarHuella
        '
        Me.btnEliminarHuella.Location = New System.Drawing.Point(198, 6)
        Me.btnEliminarHuella.Name = "btnEliminarHuella"
        Me.btnEliminarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminarHuella.TabIndex = 2
        Me.btnEliminarHuella.Text = "&Eliminar"
        Me.btnEliminarHuella.UseVisualStyleBackColor = True
        '
        'btnModificarHuella
        '
        Me.btnModificarHuella.Location = New System.Drawing.Point(104, 6)
        Me.btnModificarHuella.Name = "btnModificarHuella"
        Me.btnModificarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnModificarHuella.TabIndex = 0
        Me.btnModificarHuella.Text = "&Modificar"
        Me.btnModificarHuella.UseVisualStyleBackColor = True
        '
        'btnAgregarHuella
        '
        Me.btnAgregarHuella.Enabled = False
        Me.btnAgregarHuella.Location = New System.Drawing.Point(11, 6)
        Me.btnAgregarHuella.Name = "btnAgregarHuella"
        Me.btnAgregarHuella.Size = New System.Drawing.Size(70, 24)
        Me.btnAgregarHuella.TabIndex = 1
        Me.btnAgregarHuella.Text = "Agregar"
        Me.btnAgregarHuella.UseVisualStyleBackColor = True
        '
        'lblMensajeHuella
        '
        Me.lblMensajeHuella.ForeColor = System.Drawing.Color.Blue
        Me.lblMensajeHuella.Location = New System.Drawing.Point(295, 228)
        Me.lblMensajeHuella.Name = "lblMensajeHuella"
        Me.lblMensajeHuella.Size = New System.Drawing.Size(309, 47)
        Me.lblMensajeHuella.TabIndex = 4
        Me.lblMensajeHuella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMensajeHuella.Visible = False
        '
        'gbHuellaDigital
        '
        Me.gbHuellaDigital.Controls.Add(Me.pbHuella)
        Me.gbHuellaDigital.Controls.Add(Me.pbDedoSeleccionado)
        Me.gbHuellaDigital.Controls.Add(Me.txtResultadoHuella)
        Me.gbHuellaDigital.Controls.Add(Me.cboDedo)
        Me.gbHuellaDigital.Controls.Add(Me.cboMano)
        Me.gbHuellaDigital.Controls.Add(Me.Label3)
        Me.gbHuellaDigital.Controls.Add(Me.Label2)
        Me.gbHuellaDigital.Location = New System.Drawing.Point(298, 6)
        Me.gbHuellaDigital.Name = "gbHuellaDigital"
        Me.gbHuellaDigital.Size = New System.Drawing.Size(306, 210)
        Me.gbHuellaDigital.TabIndex = 7
        Me.gbHuellaDigital.TabStop = False
        Me.gbHuellaDigital.Text = "Huella Digital"
        '
        'pbHuella
        '
        Me.pbHuella.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pbHuella.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbHuella.BoundingRectColor = System.Drawing.Color.Red
        Me.pbHuella.Location = New System.Drawing.Point(12, 19)
        Me.pbHuella.MinutiaColor = System.Drawing.Color.Red
        Me.pbHuella.Name = "pbHuella"
        Me.pbHuella.NeighborMinutiaColor = System.Drawing.Color.Orange
        Me.pbHuella.ResultImageColor = System.Drawing.Color.Green
        Me.pbHuella.SelectedMinutiaColor = System.Drawing.Color.Magenta
        Me.pbHuella.SelectedSingularPointColor = System.Drawing.Color.Magenta
        Me.pbHuella.SingularPointColor = System.Drawing.Color.Red
        Me.pbHuella.Size = New System.Drawing.Size(100, 100)
        Me.pbHuella.TabIndex = 1
        Me.pbHuella.TreeColor = System.Drawing.Color.Crimson
        Me.pbHuella.TreeMinutiaNumberDiplayFormat = Neurotec.Biometrics.Gui.MinutiaNumberDiplayFormat.DontDisplay
        Me.pbHuella.TreeMinutiaNumberFont = New System.Drawing.Font("Arial", 10.0!)
        Me.pbHuella.TreeWidth = 2.0R
        '
        'pbDedoSeleccionado
        '
        Me.pbDedoSeleccionado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbDedoSeleccionado.Location = New System.Drawing.Point(141, 19)
        Me.pbDedoSeleccionado.Name = "pbDedoSeleccionado"
        Me.pbDedoSeleccionado.Size = New System.Drawing.Size(150, 100)
        Me.pbDedoSeleccionado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbDedoSeleccionado.TabIndex = 27
        Me.pbDedoSeleccionado.TabStop = False
        Me.pbDedoSeleccionado.Visible = False
        '
        'txtResultadoHuella
        '
        Me.txtResultadoHuella.BackColor = System.Drawing.Color.White
        Me.txtResultadoHuella.Enabled = False
        Me.txtResultadoHuella.Location = New System.Drawing.Point(23, 120)
        Me.txtResultadoHuella.Name = "txtResultadoHuella"
        Me.txtResultadoHuella.ReadOnly = True
        Me.txtResultadoHuella.Size = New System.Drawing.Size(19, 20)
        Me.txtResultadoHuella.TabIndex = 7
        Me.txtResultadoHuella.Visible = False
        '
        'cboDedo
        '
        Me.cboDedo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDedo.FormattingEnabled = True
        Me.cboDedo.Items.AddRange(New Object() {"-- Seleccione dedo --", "Pulgar", "Indice", "Medio o mayor", "Anular", "Meñique"})
        Me.cboDedo.Location = New System.Drawing.Point(141, 168)
        Me.cboDedo.Name = "cboDedo"
        Me.cboDedo.Size = New System.Drawing.Size(150, 21)
        Me.cboDedo.TabIndex = 3
        '
        'cboMano
        '
        Me.cboMano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMano.FormattingEnabled = True
        Me.cboMano.Items.AddRange(New Object() {"-- Seleccione mano --", "Derecha", "Izquierda"})
        Me.cboMano.Location = New System.Drawing.Point(141, 141)
        Me.cboMano.Name = "cboMano"
        Me.cboMano.Size = New System.Drawing.Size(150, 21)
        Me.cboMano.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Dedo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Mano"
        '
        'gbDgvHuella
        '
        Me.gbDgvHuella.Controls.Add(Me.dgvHuella)
        Me.gbDgvHuella.Location = New System.Drawing.Point(9, 6)
        Me.gbDgvHuella.Name = "gbDgvHuella"
        Me.gbDgvHuella.Size = New System.Drawing.Size(270, 269)
        Me.gbDgvHuella.TabIndex = 1
        Me.gbDgvHuella.TabStop = False
        '
        'dgvHuella
        '
        Me.dgvHuella.AllowUserToAddRows = False
        Me.dgvHuella.AllowUserToDeleteRows = False
        Me.dgvHuella.AllowUserToOrderColumns = True
        Me.dgvHuella.AllowUserToResizeRows = False
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHuella.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.dgvHuella.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHuella.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn31, Me.FechaRegistro, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn34, Me.DataGridViewTextBoxColumn35})
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHuella.DefaultCellStyle = DataGridViewCellStyle29
        Me.dgvHuella.Location = New System.Drawing.Point(11, 16)
        Me.dgvHuella.Name = "dgvHuella"
        Me.dgvHuella.ReadOnly = True
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHuella.RowHeadersDefaultCellStyle = DataGridViewCellStyle30
        Me.dgvHuella.Size = New System.Drawing.Size(243, 244)
        Me.dgvHuella.TabIndex = 0
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.Frozen = True
        Me.DataGridViewTextBoxColumn26.HeaderText = "AccionRegistro"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.DataGridViewTextBoxColumn26.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn26.Visible = False
        Me.DataGridViewTextBoxColumn26.Width = 5
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.Frozen = True
        Me.DataGridViewTextBoxColumn30.HeaderText = "CURP"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.ReadOnly = True
        Me.DataGridViewTextBoxColumn30.Visible = False
        Me.DataGridViewTextBoxColumn30.Width = 50
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.Frozen = True
        Me.DataGridViewTextBoxColumn31.HeaderText = "Huella"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.ReadOnly = True
        Me.DataGridViewTextBoxColumn31.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn31.Visible = False
        Me.DataGridViewTextBoxColumn31.Width = 5
        '
        'FechaRegistro
        '
        Me.FechaRegistro.Frozen = True
        Me.FechaRegistro.HeaderText = "FechaRegistro"
        Me.FechaRegistro.Name = "FechaRegistro"
        Me.FechaRegistro.ReadOnly = True
        Me.FechaRegistro.Visible = False
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.Frozen = True
        Me.DataGridViewTextBoxColumn32.HeaderText = "cveMano"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        Me.DataGridViewTextBoxColumn32.Visible = False
        Me.DataGridViewTextBoxColumn32.Width = 200
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.Frozen = True
        Me.DataGridViewTextBoxColumn33.HeaderText = "cveDedo"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Visible = False
        Me.DataGridViewTextBoxColumn33.Width = 480
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.Frozen = True
        Me.DataGridViewTextBoxColumn34.HeaderText = "Mano"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.ReadOnly = True
        Me.DataGridViewTextBoxColumn34.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.Frozen = True
        Me.DataGridViewTextBoxColumn35.HeaderText = "Dedo"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.ReadOnly = True
        Me.DataGridViewTextBoxColumn35.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(558, 666)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(76, 23)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(646, 666)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(76, 23)
        Me.btnLimpiar.TabIndex = 5
        Me.btnLimpiar.Text = "&Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(734, 666)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(76, 23)
        Me.btnSalir.TabIndex = 6
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'ilHuella
        '
        Me.ilHuella.ImageStream = CType(resources.GetObject("ilHuella.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilHuella.TransparentColor = System.Drawing.Color.Transparent
        Me.ilHuella.Images.SetKeyName(0, "mano10.jpg")
        Me.ilHuella.Images.SetKeyName(1, "mano11.jpg")
        Me.ilHuella.Images.SetKeyName(2, "mano12.jpg")
        Me.ilHuella.Images.SetKeyName(3, "mano13.jpg")
        Me.ilHuella.Images.SetKeyName(4, "mano14.jpg")
        Me.ilHuella.Images.SetKeyName(5, "mano15.jpg")
        Me.ilHuella.Images.SetKeyName(6, "mano20.jpg")
        Me.ilHuella.Images.SetKeyName(7, "mano21.jpg")
        Me.ilHuella.Images.SetKeyName(8, "mano22.jpg")
        Me.ilHuella.Images.SetKeyName(9, "mano23.jpg")
        Me.ilHuella.Images.SetKeyName(10, "mano24.jpg")
        Me.ilHuella.Images.SetKeyName(11, "mano25.jpg")
        '
        'txtEstadoLector
        '
        Me.txtEstadoLector.AutoSize = True
        Me.txtEstadoLector.Location = New System.Drawing.Point(44, 671)
        Me.txtEstadoLector.Name = "txtEstadoLector"
        Me.txtEstadoLector.Size = New System.Drawing.Size(155, 13)
        Me.txtEstadoLector.TabIndex = 7
        Me.txtEstadoLector.Text = "Lector de huella  no detectado."
        '
        'pbEstadoHuella
        '
        Me.pbEstadoHuella.Location = New System.Drawing.Point(8, 661)
        Me.pbEstadoHuella.Name = "pbEstadoHuella"
        Me.pbEstadoHuella.Size = New System.Drawing.Size(30, 30)
        Me.pbEstadoHuella.TabIndex = 16
        Me.pbEstadoHuella.TabStop = False
        '
        'ilEstadoHuella
        '
        Me.ilEstadoHuella.ImageStream = CType(resources.GetObject("ilEstadoHuella.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilEstadoHuella.TransparentColor = System.Drawing.Color.Transparent
        Me.ilEstadoHuella.Images.SetKeyName(0, "HuellaInactiva.jpg")
        Me.ilEstadoHuella.Images.SetKeyName(1, "HuellaActiva.jpg")
        '
        'txtFolioInternet
        '
        Me.txtFolioInternet.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolioInternet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolioInternet.Location = New System.Drawing.Point(638, 26)
        Me.txtFolioInternet.Name = "txtFolioInternet"
        Me.txtFolioInternet.Size = New System.Drawing.Size(112, 20)
        Me.txtFolioInternet.TabIndex = 17
        Me.txtFolioInternet.Visible = False
        '
        'frmAcciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(818, 701)
        Me.Controls.Add(Me.txtFolioInternet)
        Me.Controls.Add(Me.txtEstadoLector)
        Me.Controls.Add(Me.pbEstadoHuella)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tcAcciones)
        Me.Controls.Add(Me.lblNombreMenor)
        Me.Controls.Add(Me.gbFolio)
        Me.Controls.Add(Me.gbAcciones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Acciones"
        Me.gbAcciones.ResumeLayout(False)
        Me.gbFolio.ResumeLayout(False)
        Me.gbFolio.PerformLayout()
        Me.tcAcciones.ResumeLayout(False)
        Me.tbSolicitudes.ResumeLayout(False)
        Me.gbSFechaSolicitud.ResumeLayout(False)
        Me.pnSFechaInscripcion.ResumeLayout(False)
        Me.pnSFechaInscripcion.PerformLayout()
        Me.pnSFechaLimite.ResumeLayout(False)
        Me.pnSFechaLimite.PerformLayout()
        Me.pnSFechaNotificacion.ResumeLayout(False)
        Me.pnSFechaNotificacion.PerformLayout()
        Me.gbSObservaciones.ResumeLayout(False)
        Me.gbSObservaciones.PerformLayout()
        Me.gbDgvSSolicitudes.ResumeLayout(False)
        CType(Me.dgvSSolicitudes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbNino.ResumeLayout(False)
        Me.tbNino.PerformLayout()
        Me.pnNDatosTramite.ResumeLayout(False)
        Me.pnNDatosPendiente.ResumeLayout(False)
        Me.gbNino.ResumeLayout(False)
        Me.gbNino.PerformLayout()
        CType(Me.picNino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnNTurno.ResumeLayout(False)
        Me.pnNTurno.PerformLayout()
        Me.gbNGenero.ResumeLayout(False)
        Me.tbAsegurado.ResumeLayout(False)
        Me.tbAsegurado.PerformLayout()
        Me.gbTipoTutor.ResumeLayout(False)
        Me.gbTipoTutor.PerformLayout()
        Me.gbASINDO.ResumeLayout(False)
        Me.gbASINDO.PerformLayout()
        Me.gbACertificacionDerecho.ResumeLayout(False)
        Me.gbACertificacionDerecho.PerformLayout()
        Me.gbAAseguradoDomicilio.ResumeLayout(False)
        Me.gbAAseguradoDomicilio.PerformLayout()
        Me.gbAAsegurado.ResumeLayout(False)
        Me.gbAAsegurado.PerformLayout()
        CType(Me.picAsegurado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAGenero.ResumeLayout(False)
        Me.gbAGenero.PerformLayout()
        Me.tbEmpresaAsegurado.ResumeLayout(False)
        Me.gbESINDO.ResumeLayout(False)
        Me.gbESINDO.PerformLayout()
        Me.gbECertificacionDerecho.ResumeLayout(False)
        Me.gbECertificacionDerecho.PerformLayout()
        Me.gbEEmpresa.ResumeLayout(False)
        Me.gbEEmpresa.PerformLayout()
        Me.tbHuellaAsegurado.ResumeLayout(False)
        Me.pnBotonesHuella.ResumeLayout(False)
        Me.gbHuellaDigital.ResumeLayout(False)
        Me.gbHuellaDigital.PerformLayout()
        CType(Me.pbDedoSeleccionado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDgvHuella.ResumeLayout(False)
        CType(Me.dgvHuella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbEstadoHuella, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
