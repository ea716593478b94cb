Partial Class frmMain
    Inherits AbstractForm

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MainTimer = New System.Windows.Forms.Timer(Me.components)
        Me.mnuAlarmas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ConcentradoYCensoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblFechaActual = New System.Windows.Forms.Label()
        Me.picAlarmaStock = New System.Windows.Forms.PictureBox()
        Me.picAlarmaBajaSINDO = New System.Windows.Forms.PictureBox()
        Me.lblUltimaSync = New System.Windows.Forms.Label()
        Me.picAlarmaEstimulacion = New System.Windows.Forms.PictureBox()
        Me.picAlarmasSync = New System.Windows.Forms.PictureBox()
        Me.picAlarmaEvDNoAplicada = New System.Windows.Forms.PictureBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.picAlarmaVigencias = New System.Windows.Forms.PictureBox()
        Me.picAlarmaNinosConFaltas = New System.Windows.Forms.PictureBox()
        Me.picAlarmaVacunas = New System.Windows.Forms.PictureBox()
        Me.picAlarmaSinSalidas = New System.Windows.Forms.PictureBox()
        Me.picAlarmaPesoTalla = New System.Windows.Forms.PictureBox()
        Me.StatusBar11 = New System.Windows.Forms.StatusStrip()
        Me.sbVersion1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbPersona1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbUltimaSync1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbStatusSrvW1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbStatusSync1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuMain1 = New System.Windows.Forms.MenuStrip()
        Me.MnuSolPendientes = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSolPenRegistro = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSolPenDepurarSolicitudes = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSolPenListadoSolPendientes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSolTramite = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSolTramRegistro = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSolTramListadoSolTramite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuExpediente = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpRegistro = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpPersonasAutorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpCredenciales = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpModificarCURP = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpModificarNSS = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpCambioTipoTutor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.opcExpCtrlInmunizaciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpCtrlPesoYTalla = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpConsultaControles = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpConsultaPesoYTalla = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpConsultaVacunas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.opcExpListaAsegurados = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcExpDirectorio = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuControlPoblacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobRegistroAsistencias = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobAsistenciaManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobAsistenciaBloque = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobAsistenciaEmergencia = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobProyeccionSalas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobProyeccionUnaSala = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobProyeccionTresSalas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobRegistroJustificaciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobConsultaEntradasSalidas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobCambioSala = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobAutorizaDisponibilidadDeLugares = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContinuidadDelServicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambioDeSalaAreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcCtrlPobReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuBajas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcBajasRegistro = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcBajasReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInterfaces = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcIntSINDO = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcIntDocEstadisticos = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcIntImpresionAcuses = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEvDesarrolloNino = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcEvDCapturaEvaluacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcEvDEliminaEvaluacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.opvEvDCapturaEvDAtrasadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcEvDImprimirEvDPreescolares = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcEvDReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPersonal = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersRegistro = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersReingreso = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersIndicadorPersonal = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersRegistroHuella = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersRegistroBloque = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersImpresionCV = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersIndicadores = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPersModificarCURP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaca = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaStock = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaIngresoStock = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaValeStock = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaPlaneacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaDiasNoLaborables = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaConcentradoRacionesServ = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaAdminMinDesarrolladas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaCalcularFormulasLacteas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaRptMinutasRDS = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaRptConcentradoYCenso = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaRptStock = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaRptOrdenCompra = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaRptConcentradoRaciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcPcaGenerarOrdenCompra = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSistemas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistDelegaciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistUnidadMedica = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistTipoBajas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistParentescos = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistEdosCiviles = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistTurnos = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistDiscapacidades = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistEntidadesFederativas = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistConfiguarcion = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistAcceso = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistDiasNoLaborables = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistSrvWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistDocumentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistDatosGuarderia = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistPrefacura = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistConsultarBitacora = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistCierreMes = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistSincronizar = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistBuscarActualizacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparadorToolStrip1 = New System.Windows.Forms.ToolStripSeparator()
        Me.opcSistRecuperarRespaldo = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistGenerarRespaldo = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSistConfigurarCamara = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.opcSistActLicenciaBiométricos = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcSisteSelecLectorBiometrico = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuConfiguracion = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcConfigCambioContrasena = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcConfigParametros = New System.Windows.Forms.ToolStripMenuItem()
        Me.opcConfigCargaInicial = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuAcercaDe = New System.Windows.Forms.ToolStripMenuItem()
        Me.picAlarmaSolicitudesTramite = New System.Windows.Forms.PictureBox()
        Me.picAlarmaProximosACumplirCuatro = New System.Windows.Forms.PictureBox()
        Me.PicAlarmaEncuestaBajas = New System.Windows.Forms.PictureBox()
        CType(Me.picAlarmaStock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaBajaSINDO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaEstimulacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmasSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaEvDNoAplicada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaVigencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaNinosConFaltas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaVacunas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaSinSalidas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaPesoTalla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar11.SuspendLayout()
        Me.MenuMain1.SuspendLayout()
        CType(Me.picAlarmaSolicitudesTramite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAlarmaProximosACumplirCuatro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAlarmaEncuestaBajas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainTimer
        '
        Me.MainTimer.Enabled = True
        Me.MainTimer.Interval = 1000
        '
        'mnuAlarmas
        '
        Me.mnuAlarmas.Name = "mnuAlarmas"
        Me.mnuAlarmas.Size = New System.Drawing.Size(61, 4)
        '
        'ConcentradoYCensoToolStripMenuItem
        '
        Me.ConcentradoYCensoToolStripMenuItem.Name = "ConcentradoYCensoToolStripMenuItem"
        Me.ConcentradoYCensoToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ConcentradoYCensoToolStripMenuItem.Text = "Concentrado y Censo"
        '
        'lblFechaActual
        '
        Me.lblFechaActual.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFechaActual.BackColor = System.Drawing.Color.White
        Me.lblFechaActual.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaActual.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.lblFechaActual.Location = New System.Drawing.Point(871, 57)
        Me.lblFechaActual.Name = "lblFechaActual"
        Me.lblFechaActual.Size = New System.Drawing.Size(128, 56)
        Me.lblFechaActual.TabIndex = 16
        Me.lblFechaActual.Text = "Hora"
        Me.lblFechaActual.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picAlarmaStock
        '
        Me.picAlarmaStock.Image = CType(resources.GetObject("picAlarmaStock.Image"), System.Drawing.Image)
        Me.picAlarmaStock.Location = New System.Drawing.Point(266, 152)
        Me.picAlarmaStock.Name = "picAlarmaStock"
        Me.picAlarmaStock.Size = New System.Drawing.Size(85, 92)
        Me.picAlarmaStock.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaStock.TabIndex = 22
        Me.picAlarmaStock.TabStop = False
        Me.picAlarmaStock.Visible = False
        '
        'picAlarmaBajaSINDO
        '
        Me.picAlarmaBajaSINDO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaBajaSINDO.Image = CType(resources.GetObject("picAlarmaBajaSINDO.Image"), System.Drawing.Image)
        Me.picAlarmaBajaSINDO.Location = New System.Drawing.Point(149, 54)
        Me.picAlarmaBajaSINDO.Name = "picAlarmaBajaSINDO"
        Me.picAlarmaBajaSINDO.Size = New System.Drawing.Size(70, 92)
        Me.picAlarmaBajaSINDO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaBajaSINDO.TabIndex = 13
        Me.picAlarmaBajaSINDO.TabStop = False
        Me.picAlarmaBajaSINDO.Visible = False
        '
        'lblUltimaSync
        '
        Me.lblUltimaSync.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUltimaSync.BackColor = System.Drawing.Color.White
        Me.lblUltimaSync.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUltimaSync.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.lblUltimaSync.Location = New System.Drawing.Point(866, 29)
        Me.lblUltimaSync.Name = "lblUltimaSync"
        Me.lblUltimaSync.Size = New System.Drawing.Size(133, 15)
        Me.lblUltimaSync.TabIndex = 15
        Me.lblUltimaSync.Text = "Sync"
        Me.lblUltimaSync.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblUltimaSync.Visible = False
        '
        'picAlarmaEstimulacion
        '
        Me.picAlarmaEstimulacion.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaEstimulacion.Image = CType(resources.GetObject("picAlarmaEstimulacion.Image"), System.Drawing.Image)
        Me.picAlarmaEstimulacion.Location = New System.Drawing.Point(175, 152)
        Me.picAlarmaEstimulacion.Name = "picAlarmaEstimulacion"
        Me.picAlarmaEstimulacion.Size = New System.Drawing.Size(85, 92)
        Me.picAlarmaEstimulacion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaEstimulacion.TabIndex = 20
        Me.picAlarmaEstimulacion.TabStop = False
        Me.picAlarmaEstimulacion.Visible = False
        '
        'picAlarmasSync
        '
        Me.picAlarmasSync.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmasSync.Image = CType(resources.GetObject("picAlarmasSync.Image"), System.Drawing.Image)
        Me.picAlarmasSync.Location = New System.Drawing.Point(8, 152)
        Me.picAlarmasSync.Name = "picAlarmasSync"
        Me.picAlarmasSync.Size = New System.Drawing.Size(90, 92)
        Me.picAlarmasSync.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmasSync.TabIndex = 10
        Me.picAlarmasSync.TabStop = False
        Me.picAlarmasSync.Visible = False
        '
        'picAlarmaEvDNoAplicada
        '
        Me.picAlarmaEvDNoAplicada.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaEvDNoAplicada.Image = CType(resources.GetObject("picAlarmaEvDNoAplicada.Image"), System.Drawing.Image)
        Me.picAlarmaEvDNoAplicada.Location = New System.Drawing.Point(104, 152)
        Me.picAlarmaEvDNoAplicada.Name = "picAlarmaEvDNoAplicada"
        Me.picAlarmaEvDNoAplicada.Size = New System.Drawing.Size(65, 92)
        Me.picAlarmaEvDNoAplicada.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaEvDNoAplicada.TabIndex = 11
        Me.picAlarmaEvDNoAplicada.TabStop = False
        Me.picAlarmaEvDNoAplicada.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.Color.White
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.lblVersion.Location = New System.Drawing.Point(5, 375)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(188, 32)
        Me.lblVersion.TabIndex = 18
        Me.lblVersion.Text = "Release"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVersion.Visible = False
        '
        'picAlarmaVigencias
        '
        Me.picAlarmaVigencias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaVigencias.Image = CType(resources.GetObject("picAlarmaVigencias.Image"), System.Drawing.Image)
        Me.picAlarmaVigencias.Location = New System.Drawing.Point(225, 54)
        Me.picAlarmaVigencias.Name = "picAlarmaVigencias"
        Me.picAlarmaVigencias.Size = New System.Drawing.Size(75, 92)
        Me.picAlarmaVigencias.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaVigencias.TabIndex = 9
        Me.picAlarmaVigencias.TabStop = False
        Me.picAlarmaVigencias.Visible = False
        '
        'picAlarmaNinosConFaltas
        '
        Me.picAlarmaNinosConFaltas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaNinosConFaltas.Image = CType(resources.GetObject("picAlarmaNinosConFaltas.Image"), System.Drawing.Image)
        Me.picAlarmaNinosConFaltas.Location = New System.Drawing.Point(391, 54)
        Me.picAlarmaNinosConFaltas.Name = "picAlarmaNinosConFaltas"
        Me.picAlarmaNinosConFaltas.Size = New System.Drawing.Size(85, 92)
        Me.picAlarmaNinosConFaltas.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaNinosConFaltas.TabIndex = 8
        Me.picAlarmaNinosConFaltas.TabStop = False
        Me.picAlarmaNinosConFaltas.Visible = False
        '
        'picAlarmaVacunas
        '
        Me.picAlarmaVacunas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaVacunas.Image = CType(resources.GetObject("picAlarmaVacunas.Image"), System.Drawing.Image)
        Me.picAlarmaVacunas.Location = New System.Drawing.Point(79, 54)
        Me.picAlarmaVacunas.Name = "picAlarmaVacunas"
        Me.picAlarmaVacunas.Size = New System.Drawing.Size(64, 92)
        Me.picAlarmaVacunas.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaVacunas.TabIndex = 7
        Me.picAlarmaVacunas.TabStop = False
        Me.picAlarmaVacunas.Visible = False
        '
        'picAlarmaSinSalidas
        '
        Me.picAlarmaSinSalidas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaSinSalidas.Image = CType(resources.GetObject("picAlarmaSinSalidas.Image"), System.Drawing.Image)
        Me.picAlarmaSinSalidas.Location = New System.Drawing.Point(306, 54)
        Me.picAlarmaSinSalidas.Name = "picAlarmaSinSalidas"
        Me.picAlarmaSinSalidas.Size = New System.Drawing.Size(79, 92)
        Me.picAlarmaSinSalidas.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaSinSalidas.TabIndex = 6
        Me.picAlarmaSinSalidas.TabStop = False
        Me.picAlarmaSinSalidas.Visible = False
        '
        'picAlarmaPesoTalla
        '
        Me.picAlarmaPesoTalla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaPesoTalla.Image = CType(resources.GetObject("picAlarmaPesoTalla.Image"), System.Drawing.Image)
        Me.picAlarmaPesoTalla.Location = New System.Drawing.Point(8, 54)
        Me.picAlarmaPesoTalla.Name = "picAlarmaPesoTalla"
        Me.picAlarmaPesoTalla.Size = New System.Drawing.Size(65, 92)
        Me.picAlarmaPesoTalla.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaPesoTalla.TabIndex = 4
        Me.picAlarmaPesoTalla.TabStop = False
        Me.picAlarmaPesoTalla.Visible = False
        '
        'StatusBar11
        '
        Me.StatusBar11.AutoSize = False
        Me.StatusBar11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbVersion1, Me.sbPersona1, Me.sbUltimaSync1, Me.sbStatusSrvW1, Me.sbStatusSync1})
        Me.StatusBar11.Location = New System.Drawing.Point(0, 422)
        Me.StatusBar11.Name = "StatusBar11"
        Me.StatusBar11.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusBar11.ShowItemToolTips = True
        Me.StatusBar11.Size = New System.Drawing.Size(1007, 24)
        Me.StatusBar11.TabIndex = 2
        Me.StatusBar11.Text = "BELDETOR SmartClient"
        '
        'sbVersion1
        '
        Me.sbVersion1.AutoSize = False
        Me.sbVersion1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.sbVersion1.Name = "sbVersion1"
        Me.sbVersion1.Size = New System.Drawing.Size(325, 19)
        Me.sbVersion1.Text = "BELDETOR SmartClient"
        Me.sbVersion1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sbPersona1
        '
        Me.sbPersona1.AutoSize = False
        Me.sbPersona1.Name = "sbPersona1"
        Me.sbPersona1.Size = New System.Drawing.Size(285, 19)
        Me.sbPersona1.Text = "StatusBarPanel1"
        '
        'sbUltimaSync1
        '
        Me.sbUltimaSync1.AutoSize = False
        Me.sbUltimaSync1.Name = "sbUltimaSync1"
        Me.sbUltimaSync1.Size = New System.Drawing.Size(285, 19)
        Me.sbUltimaSync1.Text = "sbUltimaSync1"
        Me.sbUltimaSync1.ToolTipText = "Fecha y Hora de la última sincronización"
        '
        'sbStatusSrvW1
        '
        Me.sbStatusSrvW1.Name = "sbStatusSrvW1"
        Me.sbStatusSrvW1.Size = New System.Drawing.Size(208, 15)
        Me.sbStatusSrvW1.Text = "Status Servicio Windows: No Instalado"
        Me.sbStatusSrvW1.ToolTipText = "Status Actual del Servicio Windows de Sincronización"
        '
        'sbStatusSync1
        '
        Me.sbStatusSync1.AutoSize = False
        Me.sbStatusSync1.Image = CType(resources.GetObject("sbStatusSync1.Image"), System.Drawing.Image)
        Me.sbStatusSync1.Name = "sbStatusSync1"
        Me.sbStatusSync1.Size = New System.Drawing.Size(31, 19)
        Me.sbStatusSync1.ToolTipText = "Status del Proceso de Sincronización"
        '
        'MenuMain1
        '
        Me.MenuMain1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSolPendientes, Me.MnuSolTramite, Me.MnuExpediente, Me.MnuControlPoblacion, Me.MnuBajas, Me.MnuInterfaces, Me.MnuEvDesarrolloNino, Me.MnuPersonal, Me.mnuPlaca, Me.MnuSistemas, Me.MnuConfiguracion, Me.MnuAcercaDe})
        Me.MenuMain1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MenuMain1.Location = New System.Drawing.Point(0, 0)
        Me.MenuMain1.Name = "MenuMain1"
        Me.MenuMain1.Size = New System.Drawing.Size(1007, 42)
        Me.MenuMain1.TabIndex = 0
        Me.MenuMain1.Text = "MenuStrip1"
        '
        'MnuSolPendientes
        '
        Me.MnuSolPendientes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcSolPenRegistro, Me.opcSolPenDepurarSolicitudes, Me.opcSolPenListadoSolPendientes})
        Me.MnuSolPendientes.Name = "MnuSolPendientes"
        Me.MnuSolPendientes.Size = New System.Drawing.Size(137, 19)
        Me.MnuSolPendientes.Text = "Solicitudes &Pendientes"
        '
        'opcSolPenRegistro
        '
        Me.opcSolPenRegistro.Image = CType(resources.GetObject("opcSolPenRegistro.Image"), System.Drawing.Image)
        Me.opcSolPenRegistro.Name = "opcSolPenRegistro"
        Me.opcSolPenRegistro.Size = New System.Drawing.Size(233, 22)
        Me.opcSolPenRegistro.Tag = "1"
        Me.opcSolPenRegistro.Text = "&Registro"
        '
        'opcSolPenDepurarSolicitudes
        '
        Me.opcSolPenDepurarSolicitudes.Enabled = False
        Me.opcSolPenDepurarSolicitudes.Image = CType(resources.GetObject("opcSolPenDepurarSolicitudes.Image"), System.Drawing.Image)
        Me.opcSolPenDepurarSolicitudes.Name = "opcSolPenDepurarSolicitudes"
        Me.opcSolPenDepurarSolicitudes.Size = New System.Drawing.Size(233, 22)
        Me.opcSolPenDepurarSolicitudes.Tag = "44"
        Me.opcSolPenDepurarSolicitudes.Text = "&Depurar Solicitudes"
        Me.opcSolPenDepurarSolicitudes.Visible = False
        '
        'opcSolPenListadoSolPendientes
        '
        Me.opcSolPenListadoSolPendientes.Enabled = False
        Me.opcSolPenListadoSolPendientes.Image = CType(resources.GetObject("opcSolPenListadoSolPendientes.Image"), System.Drawing.Image)
        Me.opcSolPenListadoSolPendientes.Name = "opcSolPenListadoSolPendientes"
        Me.opcSolPenListadoSolPendientes.Size = New System.Drawing.Size(233, 22)
        Me.opcSolPenListadoSolPendientes.Tag = "2"
        Me.opcSolPenListadoSolPendientes.Text = "&Listado Solicitudes Pendientes"
        '
        'MnuSolTramite
        '
        Me.MnuSolTramite.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcSolTramRegistro, Me.opcSolTramListadoSolTramite, Me.ReportesToolStripMenuItem})
        Me.MnuSolTramite.Name = "MnuSolTramite"
        Me.MnuSolTramite.Size = New System.Drawing.Size(134, 19)
        Me.MnuSolTramite.Text = "Solicitudes en &Trámite"
        '
        'opcSolTramRegistro
        '
        Me.opcSolTramRegistro.Enabled = False
        Me.opcSolTramRegistro.Image = CType(resources.GetObject("opcSolTramRegistro.Image"), System.Drawing.Image)
        Me.opcSolTramRegistro.Name = "opcSolTramRegistro"
        Me.opcSolTramRegistro.Size = New System.Drawing.Size(246, 22)
        Me.opcSolTramRegistro.Tag = "3"
        Me.opcSolTramRegistro.Text = "&Registro"
        '
        'opcSolTramListadoSolTramite
        '
        Me.opcSolTramListadoSolTramite.Image = CType(resources.GetObject("opcSolTramListadoSolTramite.Image"), System.Drawing.Image)
        Me.opcSolTramListadoSolTramite.Name = "opcSolTramListadoSolTramite"
        Me.opcSolTramListadoSolTramite.Size = New System.Drawing.Size(246, 22)
        Me.opcSolTramListadoSolTramite.Tag = "4"
        Me.opcSolTramListadoSolTramite.Text = "&Listado de Solicitudes en Trámite"
        '
        'ReportesToolStripMenuItem
        '
        Me.ReportesToolStripMenuItem.Image = CType(resources.GetObject("ReportesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ReportesToolStripMenuItem.Name = "ReportesToolStripMenuItem"
        Me.ReportesToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ReportesToolStripMenuItem.Text = "Reportes"
        '
        'MnuExpediente
        '
        Me.MnuExpediente.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcExpRegistro, Me.opcExpPersonasAutorizadas, Me.opcExpCredenciales, Me.opcExpModificarCURP, Me.opcExpModificarNSS, Me.opcExpCambioTipoTutor, Me.ToolStripSeparator2, Me.opcExpCtrlInmunizaciones, Me.opcExpCtrlPesoYTalla, Me.opcExpConsultaControles, Me.ToolStripMenuItem2, Me.opcExpListaAsegurados, Me.opcExpReportes, Me.opcExpDirectorio})
        Me.MnuExpediente.Name = "MnuExpediente"
        Me.MnuExpediente.Size = New System.Drawing.Size(77, 19)
        Me.MnuExpediente.Text = "&Expediente"
        '
        'opcExpRegistro
        '
        Me.opcExpRegistro.Enabled = False
        Me.opcExpRegistro.Image = CType(resources.GetObject("opcExpRegistro.Image"), System.Drawing.Image)
        Me.opcExpRegistro.Name = "opcExpRegistro"
        Me.opcExpRegistro.Size = New System.Drawing.Size(216, 22)
        Me.opcExpRegistro.Tag = "5"
        Me.opcExpRegistro.Text = "&Registro"
        '
        'opcExpPersonasAutorizadas
        '
        Me.opcExpPersonasAutorizadas.Enabled = False
        Me.opcExpPersonasAutorizadas.Image = CType(resources.GetObject("opcExpPersonasAutorizadas.Image"), System.Drawing.Image)
        Me.opcExpPersonasAutorizadas.Name = "opcExpPersonasAutorizadas"
        Me.opcExpPersonasAutorizadas.Size = New System.Drawing.Size(216, 22)
        Me.opcExpPersonasAutorizadas.Tag = "6"
        Me.opcExpPersonasAutorizadas.Text = "&Personas Autorizadas"
        '
        'opcExpCredenciales
        '
        Me.opcExpCredenciales.Image = CType(resources.GetObject("opcExpCredenciales.Image"), System.Drawing.Image)
        Me.opcExpCredenciales.Name = "opcExpCredenciales"
        Me.opcExpCredenciales.Size = New System.Drawing.Size(216, 22)
        Me.opcExpCredenciales.Tag = "7"
        Me.opcExpCredenciales.Text = "&Credenciales"
        '
        'opcExpModificarCURP
        '
        Me.opcExpModificarCURP.Enabled = False
        Me.opcExpModificarCURP.Image = CType(resources.GetObject("opcExpModificarCURP.Image"), System.Drawing.Image)
        Me.opcExpModificarCURP.Name = "opcExpModificarCURP"
        Me.opcExpModificarCURP.Size = New System.Drawing.Size(216, 22)
        Me.opcExpModificarCURP.Tag = "8"
        Me.opcExpModificarCURP.Text = "Modificar &CURP"
        '
        'opcExpModificarNSS
        '
        Me.opcExpModificarNSS.Enabled = False
        Me.opcExpModificarNSS.Image = CType(resources.GetObject("opcExpModificarNSS.Image"), System.Drawing.Image)
        Me.opcExpModificarNSS.Name = "opcExpModificarNSS"
        Me.opcExpModificarNSS.Size = New System.Drawing.Size(216, 22)
        Me.opcExpModificarNSS.Tag = "9"
        Me.opcExpModificarNSS.Text = "Modificar &NSS"
        '
        'opcExpCambioTipoTutor
        '
        Me.opcExpCambioTipoTutor.Image = CType(resources.GetObject("opcExpCambioTipoTutor.Image"), System.Drawing.Image)
        Me.opcExpCambioTipoTutor.Name = "opcExpCambioTipoTutor"
        Me.opcExpCambioTipoTutor.Size = New System.Drawing.Size(216, 22)
        Me.opcExpCambioTipoTutor.Text = "Cambio Tipo Tutor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(213, 6)
        '
        'opcExpCtrlInmunizaciones
        '
        Me.opcExpCtrlInmunizaciones.Enabled = False
        Me.opcExpCtrlInmunizaciones.Image = CType(resources.GetObject("opcExpCtrlInmunizaciones.Image"), System.Drawing.Image)
        Me.opcExpCtrlInmunizaciones.Name = "opcExpCtrlInmunizaciones"
        Me.opcExpCtrlInmunizaciones.Size = New System.Drawing.Size(216, 22)
        Me.opcExpCtrlInmunizaciones.Tag = "10"
        Me.opcExpCtrlInmunizaciones.Text = "Control de &Inmunizaciones"
        '
        'opcExpCtrlPesoYTalla
        '
        Me.opcExpCtrlPesoYTalla.Image = CType(resources.GetObject("opcExpCtrlPesoYTalla.Image"), System.Drawing.Image)
        Me.opcExpCtrlPesoYTalla.Name = "opcExpCtrlPesoYTalla"
        Me.opcExpCtrlPesoYTalla.Size = New System.Drawing.Size(216, 22)
        Me.opcExpCtrlPesoYTalla.Tag = "11"
        Me.opcExpCtrlPesoYTalla.Text = "Control de Peso y &Talla"
        '
        'opcExpConsultaControles
        '
        Me.opcExpConsultaControles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcExpConsultaPesoYTalla, Me.opcExpConsultaVacunas})
        Me.opcExpConsultaControles.Image = CType(resources.GetObject("opcExpConsultaControles.Image"), System.Drawing.Image)
        Me.opcExpConsultaControles.Name = "opcExpConsultaControles"
        Me.opcExpConsultaControles.Size = New System.Drawing.Size(216, 22)
        Me.opcExpConsultaControles.Tag = "0"
        Me.opcExpConsultaControles.Text = "C&onsulta de Controles"
        '
        'opcExpConsultaPesoYTalla
        '
        Me.opcExpConsultaPesoYTalla.Enabled = False
        Me.opcExpConsultaPesoYTalla.Image = CType(resources.GetObject("opcExpConsultaPesoYTalla.Image"), System.Drawing.Image)
        Me.opcExpConsultaPesoYTalla.Name = "opcExpConsultaPesoYTalla"
        Me.opcExpConsultaPesoYTalla.Size = New System.Drawing.Size(157, 22)
        Me.opcExpConsultaPesoYTalla.Tag = "12"
        Me.opcExpConsultaPesoYTalla.Text = "&Peso y Talla"
        '
        'opcExpConsultaVacunas
        '
        Me.opcExpConsultaVacunas.Image = CType(resources.GetObject("opcExpConsultaVacunas.Image"), System.Drawing.Image)
        Me.opcExpConsultaVacunas.Name = "opcExpConsultaVacunas"
        Me.opcExpConsultaVacunas.Size = New System.Drawing.Size(157, 22)
        Me.opcExpConsultaVacunas.Tag = "13"
        Me.opcExpConsultaVacunas.Text = "&Inmunizaciones"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(213, 6)
        '
        'opcExpListaAsegurados
        '
        Me.opcExpListaAsegurados.Enabled = False
        Me.opcExpListaAsegurados.Image = CType(resources.GetObject("opcExpListaAsegurados.Image"), System.Drawing.Image)
        Me.opcExpListaAsegurados.Name = "opcExpListaAsegurados"
        Me.opcExpListaAsegurados.Size = New System.Drawing.Size(216, 22)
        Me.opcExpListaAsegurados.Tag = "14"
        Me.opcExpListaAsegurados.Text = "&Lista de Tutores"
        '
        'opcExpReportes
        '
        Me.opcExpReportes.Enabled = False
        Me.opcExpReportes.Image = CType(resources.GetObject("opcExpReportes.Image"), System.Drawing.Image)
        Me.opcExpReportes.Name = "opcExpReportes"
        Me.opcExpReportes.Size = New System.Drawing.Size(216, 22)
        Me.opcExpReportes.Tag = "15"
        Me.opcExpReportes.Text = "Re&portes"
        '
        'opcExpDirectorio
        '
        Me.opcExpDirectorio.Name = "opcExpDirectorio"
        Me.opcExpDirectorio.Size = New System.Drawing.Size(216, 22)
        Me.opcExpDirectorio.Tag = "0"
        Me.opcExpDirectorio.Text = "&Directorio"
        Me.opcExpDirectorio.Visible = False
        '
        'MnuControlPoblacion
        '
        Me.MnuControlPoblacion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcCtrlPobRegistroAsistencias, Me.opcCtrlPobProyeccionSalas, Me.opcCtrlPobRegistroJustificaciones, Me.opcCtrlPobConsultaEntradasSalidas, Me.opcCtrlPobCambioSala, Me.opcCtrlPobAutorizaDisponibilidadDeLugares, Me.ContinuidadDelServicioToolStripMenuItem, Me.CambioDeSalaAreaToolStripMenuItem, Me.opcCtrlPobReportes})
        Me.MnuControlPoblacion.Name = "MnuControlPoblacion"
        Me.MnuControlPoblacion.Size = New System.Drawing.Size(149, 19)
        Me.MnuControlPoblacion.Tag = "0"
        Me.MnuControlPoblacion.Text = "&Control Población Niños"
        '
        'opcCtrlPobRegistroAsistencias
        '
        Me.opcCtrlPobRegistroAsistencias.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcCtrlPobAsistenciaManual, Me.opcCtrlPobAsistenciaBloque, Me.opcCtrlPobAsistenciaEmergencia})
        Me.opcCtrlPobRegistroAsistencias.Image = CType(resources.GetObject("opcCtrlPobRegistroAsistencias.Image"), System.Drawing.Image)
        Me.opcCtrlPobRegistroAsistencias.Name = "opcCtrlPobRegistroAsistencias"
        Me.opcCtrlPobRegistroAsistencias.Size = New System.Drawing.Size(254, 22)
        Me.opcCtrlPobRegistroAsistencias.Tag = "0"
        Me.opcCtrlPobRegistroAsistencias.Text = "&Registro de Asistencias"
        '
        'opcCtrlPobAsistenciaManual
        '
        Me.opcCtrlPobAsistenciaManual.Enabled = False
        Me.opcCtrlPobAsistenciaManual.Image = CType(resources.GetObject("opcCtrlPobAsistenciaManual.Image"), System.Drawing.Image)
        Me.opcCtrlPobAsistenciaManual.Name = "opcCtrlPobAsistenciaManual"
        Me.opcCtrlPobAsistenciaManual.Size = New System.Drawing.Size(255, 22)
        Me.opcCtrlPobAsistenciaManual.Tag = "17"
        Me.opcCtrlPobAsistenciaManual.Text = "Registro &Manual/Código de Barras"
        '
        'opcCtrlPobAsistenciaBloque
        '
        Me.opcCtrlPobAsistenciaBloque.Enabled = False
        Me.opcCtrlPobAsistenciaBloque.Image = CType(resources.GetObject("opcCtrlPobAsistenciaBloque.Image"), System.Drawing.Image)
        Me.opcCtrlPobAsistenciaBloque.Name = "opcCtrlPobAsistenciaBloque"
        Me.opcCtrlPobAsistenciaBloque.Size = New System.Drawing.Size(255, 22)
        Me.opcCtrlPobAsistenciaBloque.Tag = "18"
        Me.opcCtrlPobAsistenciaBloque.Text = "Registro por &Bloque"
        '
        'opcCtrlPobAsistenciaEmergencia
        '
        Me.opcCtrlPobAsistenciaEmergencia.Image = CType(resources.GetObject("opcCtrlPobAsistenciaEmergencia.Image"), System.Drawing.Image)
        Me.opcCtrlPobAsistenciaEmergencia.Name = "opcCtrlPobAsistenciaEmergencia"
        Me.opcCtrlPobAsistenciaEmergencia.Size = New System.Drawing.Size(255, 22)
        Me.opcCtrlPobAsistenciaEmergencia.Tag = "19"
        Me.opcCtrlPobAsistenciaEmergencia.Text = "Registro por &Emergencia"
        Me.opcCtrlPobAsistenciaEmergencia.Visible = False
        '
        'opcCtrlPobProyeccionSalas
        '
        Me.opcCtrlPobProyeccionSalas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcCtrlPobProyeccionUnaSala, Me.opcCtrlPobProyeccionTresSalas})
        Me.opcCtrlPobProyeccionSalas.Image = CType(resources.GetObject("opcCtrlPobProyeccionSalas.Image"), System.Drawing.Image)
        Me.opcCtrlPobProyeccionSalas.Name = "opcCtrlPobProyeccionSalas"
        Me.opcCtrlPobProyeccionSalas.Size = New System.Drawing.Size(254, 22)
        Me.opcCtrlPobProyeccionSalas.Tag = "0"
        Me.opcCtrlPobProyeccionSalas.Text = "&Proyección de Salas"
        '
        'opcCtrlPobProyeccionUnaSala
        '
        Me.opcCtrlPobProyeccionUnaSala.Image = CType(resources.GetObject("opcCtrlPobProyeccionUnaSala.Image"), System.Drawing.Image)
        Me.opcCtrlPobProyeccionUnaSala.Name = "opcCtrlPobProyeccionUnaSala"
        Me.opcCtrlPobProyeccionUnaSala.Size = New System.Drawing.Size(201, 22)
        Me.opcCtrlPobProyeccionUnaSala.Tag = "20"
        Me.opcCtrlPobProyeccionUnaSala.Text = "Proyección de &Una Sala"
        '
        'opcCtrlPobProyeccionTresSalas
        '
        Me.opcCtrlPobProyeccionTresSalas.Image = CType(resources.GetObject("opcCtrlPobProyeccionTresSalas.Image"), System.Drawing.Image)
        Me.opcCtrlPobProyeccionTresSalas.Name = "opcCtrlPobProyeccionTresSalas"
        Me.opcCtrlPobProyeccionTresSalas.Size = New System.Drawing.Size(201, 22)
        Me.opcCtrlPobProyeccionTresSalas.Tag = "21"
        Me.opcCtrlPobProyeccionTresSalas.Text = "Proyección de &Tres Salas"
        '
        'opcCtrlPobRegistroJustificaciones
        '
        Me.opcCtrlPobRegistroJustificaciones.Enabled = False
        Me.opcCtrlPobRegistroJustificaciones.Image = CType(resources.GetObject("opcCtrlPobRegistroJustificaciones.Image"), System.Drawing.Image)
        Me.opcCtrlPobRegistroJustificaciones.Name = "opcCtrlPobRegistroJustificaciones"
        Me.opcCtrlPobRegistroJustificaciones.Size = New System.Drawing.Size(254, 22)
        Me.opcCtrlPobRegistroJustificaciones.Tag = "22"
        Me.opcCtrlPobRegistroJustificaciones.Text = "Registro de &Justificaciones"
        '
        'opcCtrlPobConsultaEntradasSalidas
        '
        Me.opcCtrlPobConsultaEntradasSalidas.Enabled = False
        Me.opcCtrlPobConsultaEntradasSalidas.Image = CType(resources.GetObject("opcCtrlPobConsultaEntradasSalidas.Image"), System.Drawing.Image)
        Me.opcCtrlPobConsultaEntradasSalidas.Name = "opcCtrlPobConsultaEntradasSalidas"
        Me.opcCtrlPobConsultaEntradasSalidas.Size = New System.Drawing.Size(254, 22)
        Me.opcCtrlPobConsultaEntradasSalidas.Tag = "23"
        Me.opcCtrlPobConsultaEntradasSalidas.Text = "&Consultas de Entradas y Salidas"
        '
        'opcCtrlPobCambioSala
        '
        Me.opcCtrlPobCambioSala.Image = CType(resources.GetObject("opcCtrlPobCambioSala.Image"), System.Drawing.Image)
        Me.opcCtrlPobCambioSala.Name = "opcCtrlPobCambioSala"
        Me.opcCtrlPobCambioSala.Size = New System.Drawing.Size(254, 22)
        Me.opcCtrlPobCambioSala.Text = "Cambio de &Sala"
        '
        'opcCtrlPobAutorizaDisponibilidadDeLugares
        '
        Me.opcCtrlPobAutorizaDisponibilidadDeLugares.Image = CType(resources.GetObject("opcCtrlPobAutorizaDisponibilidadDeLugares.Image"), System.Drawing.Image)
        Me.opcCtrlPobAutorizaDisponibilidadDeLugares.Name = "opcCtrlPobAutorizaDisponibilidadDeLugares"
        Me.opcCtrlPobAutorizaDisponibilidadDeLugares.Size = New System.Drawing.Size(254, 22)
        Me.opcCtrlPobAutorizaDisponibilidadDeLugares.Text = "Autoriza Disponibilidad de lugares"
        '
        'ContinuidadDelServicioToolStripMenuItem
        '
        Me.ContinuidadDelServicioToolStripMenuItem.Image = CType(resources.GetObject("ContinuidadDelServicioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ContinuidadDelServicioToolStripMenuItem.Name = "ContinuidadDelServicioToolStripMenuItem"
        Me.ContinuidadDelServicioToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.ContinuidadDelServicioToolStripMenuItem.Text = "Continuidad del Servicio"
        '
        'CambioDeSalaAreaToolStripMenuItem
        '
        Me.CambioDeSalaAreaToolStripMenuItem.Image = CType(resources.GetObject("CambioDeSalaAreaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CambioDeSalaAreaToolStripMenuItem.Name = "CambioDeSalaAreaToolStripMenuItem"
        Me.CambioDeSalaAreaToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.CambioDeSalaAreaToolStripMenuItem.Text = "Cambio de Sala / Área"
        '
        'opcCtrlPobReportes
        '
        Me.opcCtrlPobReportes.Enabled = False
        Me.opcCtrlPobReportes.Image = CType(resources.GetObject("opcCtrlPobReportes.Image"), System.Drawing.Image)
        Me.opcCtrlPobReportes.Name = "opcCtrlPobReportes"
        Me.opcCtrlPobReportes.Size = New System.Drawing.Size(254, 22)
        Me.opcCtrlPobReportes.Tag = "24"
        Me.opcCtrlPobReportes.Text = "Re&portes"
        '
        'MnuBajas
        '
        Me.MnuBajas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcBajasRegistro, Me.opcBajasReportes})
        Me.MnuBajas.Name = "MnuBajas"
        Me.MnuBajas.Size = New System.Drawing.Size(46, 19)
        Me.MnuBajas.Text = "&Bajas"
        '
        'opcBajasRegistro
        '
        Me.opcBajasRegistro.Enabled = False
        Me.opcBajasRegistro.Image = CType(resources.GetObject("opcBajasRegistro.Image"), System.Drawing.Image)
        Me.opcBajasRegistro.Name = "opcBajasRegistro"
        Me.opcBajasRegistro.Size = New System.Drawing.Size(120, 22)
        Me.opcBajasRegistro.Tag = "25"
        Me.opcBajasRegistro.Text = "&Registro"
        '
        'opcBajasReportes
        '
        Me.opcBajasReportes.Enabled = False
        Me.opcBajasReportes.Image = CType(resources.GetObject("opcBajasReportes.Image"), System.Drawing.Image)
        Me.opcBajasReportes.Name = "opcBajasReportes"
        Me.opcBajasReportes.Size = New System.Drawing.Size(120, 22)
        Me.opcBajasReportes.Tag = "26"
        Me.opcBajasReportes.Text = "Re&portes"
        '
        'MnuInterfaces
        '
        Me.MnuInterfaces.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcIntSINDO, Me.opcIntDocEstadisticos, Me.opcIntImpresionAcuses})
        Me.MnuInterfaces.Name = "MnuInterfaces"
        Me.MnuInterfaces.Size = New System.Drawing.Size(70, 19)
        Me.MnuInterfaces.Text = "&Interfaces"
        '
        'opcIntSINDO
        '
        Me.opcIntSINDO.Enabled = False
        Me.opcIntSINDO.Image = CType(resources.GetObject("opcIntSINDO.Image"), System.Drawing.Image)
        Me.opcIntSINDO.Name = "opcIntSINDO"
        Me.opcIntSINDO.Size = New System.Drawing.Size(206, 22)
        Me.opcIntSINDO.Tag = "28"
        Me.opcIntSINDO.Text = "&SINDO"
        '
        'opcIntDocEstadisticos
        '
        Me.opcIntDocEstadisticos.Enabled = False
        Me.opcIntDocEstadisticos.Image = CType(resources.GetObject("opcIntDocEstadisticos.Image"), System.Drawing.Image)
        Me.opcIntDocEstadisticos.Name = "opcIntDocEstadisticos"
        Me.opcIntDocEstadisticos.Size = New System.Drawing.Size(206, 22)
        Me.opcIntDocEstadisticos.Tag = "29"
        Me.opcIntDocEstadisticos.Text = "&Documentos Estadísticos"
        '
        'opcIntImpresionAcuses
        '
        Me.opcIntImpresionAcuses.Name = "opcIntImpresionAcuses"
        Me.opcIntImpresionAcuses.Size = New System.Drawing.Size(206, 22)
        Me.opcIntImpresionAcuses.Tag = "0"
        Me.opcIntImpresionAcuses.Text = "&Impresión de Acuses"
        Me.opcIntImpresionAcuses.Visible = False
        '
        'MnuEvDesarrolloNino
        '
        Me.MnuEvDesarrolloNino.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcEvDCapturaEvaluacion, Me.opcEvDEliminaEvaluacion, Me.opvEvDCapturaEvDAtrasadas, Me.opcEvDImprimirEvDPreescolares, Me.opcEvDReportes})
        Me.MnuEvDesarrolloNino.Name = "MnuEvDesarrolloNino"
        Me.MnuEvDesarrolloNino.Size = New System.Drawing.Size(199, 19)
        Me.MnuEvDesarrolloNino.Tag = "0"
        Me.MnuEvDesarrolloNino.Text = "Evaluación del &Desarrollo del Niño"
        '
        'opcEvDCapturaEvaluacion
        '
        Me.opcEvDCapturaEvaluacion.Image = CType(resources.GetObject("opcEvDCapturaEvaluacion.Image"), System.Drawing.Image)
        Me.opcEvDCapturaEvaluacion.Name = "opcEvDCapturaEvaluacion"
        Me.opcEvDCapturaEvaluacion.Size = New System.Drawing.Size(264, 22)
        Me.opcEvDCapturaEvaluacion.Tag = "0"
        Me.opcEvDCapturaEvaluacion.Text = "&Captura Evaluación"
        '
        'opcEvDEliminaEvaluacion
        '
        Me.opcEvDEliminaEvaluacion.Image = CType(resources.GetObject("opcEvDEliminaEvaluacion.Image"), System.Drawing.Image)
        Me.opcEvDEliminaEvaluacion.Name = "opcEvDEliminaEvaluacion"
        Me.opcEvDEliminaEvaluacion.Size = New System.Drawing.Size(264, 22)
        Me.opcEvDEliminaEvaluacion.Tag = "0"
        Me.opcEvDEliminaEvaluacion.Text = "&Elimina Evaluación"
        '
        'opvEvDCapturaEvDAtrasadas
        '
        Me.opvEvDCapturaEvDAtrasadas.Image = CType(resources.GetObject("opvEvDCapturaEvDAtrasadas.Image"), System.Drawing.Image)
        Me.opvEvDCapturaEvDAtrasadas.Name = "opvEvDCapturaEvDAtrasadas"
        Me.opvEvDCapturaEvDAtrasadas.Size = New System.Drawing.Size(264, 22)
        Me.opvEvDCapturaEvDAtrasadas.Text = "Captura Evaluaciones &Atrasadas"
        '
        'opcEvDImprimirEvDPreescolares
        '
        Me.opcEvDImprimirEvDPreescolares.Image = CType(resources.GetObject("opcEvDImprimirEvDPreescolares.Image"), System.Drawing.Image)
        Me.opcEvDImprimirEvDPreescolares.Name = "opcEvDImprimirEvDPreescolares"
        Me.opcEvDImprimirEvDPreescolares.Size = New System.Drawing.Size(264, 22)
        Me.opcEvDImprimirEvDPreescolares.Text = "&Imprimir Evaluación de Preescolares"
        '
        'opcEvDReportes
        '
        Me.opcEvDReportes.Image = CType(resources.GetObject("opcEvDReportes.Image"), System.Drawing.Image)
        Me.opcEvDReportes.Name = "opcEvDReportes"
        Me.opcEvDReportes.Size = New System.Drawing.Size(264, 22)
        Me.opcEvDReportes.Tag = "0"
        Me.opcEvDReportes.Text = "&Reportes"
        '
        'MnuPersonal
        '
        Me.MnuPersonal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcPersRegistro, Me.opcPersReingreso, Me.opcPersIndicadorPersonal, Me.opcPersReportes, Me.opcPersModificarCURP})
        Me.MnuPersonal.Name = "MnuPersonal"
        Me.MnuPersonal.Size = New System.Drawing.Size(64, 19)
        Me.MnuPersonal.Text = "Pe&rsonal"
        '
        'opcPersRegistro
        '
        Me.opcPersRegistro.Image = CType(resources.GetObject("opcPersRegistro.Image"), System.Drawing.Image)
        Me.opcPersRegistro.Name = "opcPersRegistro"
        Me.opcPersRegistro.Size = New System.Drawing.Size(188, 22)
        Me.opcPersRegistro.Text = "&Registro"
        '
        'opcPersReingreso
        '
        Me.opcPersReingreso.Image = CType(resources.GetObject("opcPersReingreso.Image"), System.Drawing.Image)
        Me.opcPersReingreso.Name = "opcPersReingreso"
        Me.opcPersReingreso.Size = New System.Drawing.Size(188, 22)
        Me.opcPersReingreso.Text = "R&eingreso"
        '
        'opcPersIndicadorPersonal
        '
        Me.opcPersIndicadorPersonal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcPersRegistroHuella, Me.opcPersRegistroBloque})
        Me.opcPersIndicadorPersonal.Image = CType(resources.GetObject("opcPersIndicadorPersonal.Image"), System.Drawing.Image)
        Me.opcPersIndicadorPersonal.Name = "opcPersIndicadorPersonal"
        Me.opcPersIndicadorPersonal.Size = New System.Drawing.Size(188, 22)
        Me.opcPersIndicadorPersonal.Text = "&Indicador de Personal"
        '
        'opcPersRegistroHuella
        '
        Me.opcPersRegistroHuella.Image = CType(resources.GetObject("opcPersRegistroHuella.Image"), System.Drawing.Image)
        Me.opcPersRegistroHuella.Name = "opcPersRegistroHuella"
        Me.opcPersRegistroHuella.Size = New System.Drawing.Size(218, 22)
        Me.opcPersRegistroHuella.Text = "Registro por &Huella Dactilar"
        '
        'opcPersRegistroBloque
        '
        Me.opcPersRegistroBloque.Image = CType(resources.GetObject("opcPersRegistroBloque.Image"), System.Drawing.Image)
        Me.opcPersRegistroBloque.Name = "opcPersRegistroBloque"
        Me.opcPersRegistroBloque.Size = New System.Drawing.Size(218, 22)
        Me.opcPersRegistroBloque.Text = "Registro por &Bloque"
        '
        'opcPersReportes
        '
        Me.opcPersReportes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcPersImpresionCV, Me.opcPersIndicadores})
        Me.opcPersReportes.Image = CType(resources.GetObject("opcPersReportes.Image"), System.Drawing.Image)
        Me.opcPersReportes.Name = "opcPersReportes"
        Me.opcPersReportes.Size = New System.Drawing.Size(188, 22)
        Me.opcPersReportes.Text = "Re&portes"
        '
        'opcPersImpresionCV
        '
        Me.opcPersImpresionCV.Image = CType(resources.GetObject("opcPersImpresionCV.Image"), System.Drawing.Image)
        Me.opcPersImpresionCV.Name = "opcPersImpresionCV"
        Me.opcPersImpresionCV.Size = New System.Drawing.Size(206, 22)
        Me.opcPersImpresionCV.Text = "Impresión de &Curriculum"
        '
        'opcPersIndicadores
        '
        Me.opcPersIndicadores.Image = CType(resources.GetObject("opcPersIndicadores.Image"), System.Drawing.Image)
        Me.opcPersIndicadores.Name = "opcPersIndicadores"
        Me.opcPersIndicadores.Size = New System.Drawing.Size(206, 22)
        Me.opcPersIndicadores.Text = "&Indicadores"
        '
        'opcPersModificarCURP
        '
        Me.opcPersModificarCURP.Image = CType(resources.GetObject("opcPersModificarCURP.Image"), System.Drawing.Image)
        Me.opcPersModificarCURP.Name = "opcPersModificarCURP"
        Me.opcPersModificarCURP.Size = New System.Drawing.Size(188, 22)
        Me.opcPersModificarCURP.Text = "Modificar &CURP"
        '
        'mnuPlaca
        '
        Me.mnuPlaca.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcPcaStock, Me.opcPcaPlaneacion, Me.opcPcaReportes, Me.opcPcaGenerarOrdenCompra})
        Me.mnuPlaca.Enabled = False
        Me.mnuPlaca.Name = "mnuPlaca"
        Me.mnuPlaca.Size = New System.Drawing.Size(47, 19)
        Me.mnuPlaca.Tag = "48"
        Me.mnuPlaca.Text = "P&laca"
        '
        'opcPcaStock
        '
        Me.opcPcaStock.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcPcaIngresoStock, Me.opcPcaValeStock})
        Me.opcPcaStock.Image = CType(resources.GetObject("opcPcaStock.Image"), System.Drawing.Image)
        Me.opcPcaStock.Name = "opcPcaStock"
        Me.opcPcaStock.Size = New System.Drawing.Size(213, 22)
        Me.opcPcaStock.Text = "&Stock"
        '
        'opcPcaIngresoStock
        '
        Me.opcPcaIngresoStock.Image = CType(resources.GetObject("opcPcaIngresoStock.Image"), System.Drawing.Image)
        Me.opcPcaIngresoStock.Name = "opcPcaIngresoStock"
        Me.opcPcaIngresoStock.Size = New System.Drawing.Size(154, 22)
        Me.opcPcaIngresoStock.Text = "&Ingreso a Stock"
        '
        'opcPcaValeStock
        '
        Me.opcPcaValeStock.Image = CType(resources.GetObject("opcPcaValeStock.Image"), System.Drawing.Image)
        Me.opcPcaValeStock.Name = "opcPcaValeStock"
        Me.opcPcaValeStock.Size = New System.Drawing.Size(154, 22)
        Me.opcPcaValeStock.Text = "&Vale Stock"
        '
        'opcPcaPlaneacion
        '
        Me.opcPcaPlaneacion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcPcaDiasNoLaborables, Me.opcPcaConcentradoRacionesServ, Me.opcPcaAdminMinDesarrolladas, Me.opcPcaCalcularFormulasLacteas})
        Me.opcPcaPlaneacion.Image = CType(resources.GetObject("opcPcaPlaneacion.Image"), System.Drawing.Image)
        Me.opcPcaPlaneacion.Name = "opcPcaPlaneacion"
        Me.opcPcaPlaneacion.Size = New System.Drawing.Size(213, 22)
        Me.opcPcaPlaneacion.Tag = "0"
        Me.opcPcaPlaneacion.Text = "&Planeación"
        '
        'opcPcaDiasNoLaborables
        '
        Me.opcPcaDiasNoLaborables.Image = CType(resources.GetObject("opcPcaDiasNoLaborables.Image"), System.Drawing.Image)
        Me.opcPcaDiasNoLaborables.Name = "opcPcaDiasNoLaborables"
        Me.opcPcaDiasNoLaborables.Size = New System.Drawing.Size(255, 22)
        Me.opcPcaDiasNoLaborables.Tag = "0"
        Me.opcPcaDiasNoLaborables.Text = "&Días No Laborables"
        '
        'opcPcaConcentradoRacionesServ
        '
        Me.opcPcaConcentradoRacionesServ.Image = CType(resources.GetObject("opcPcaConcentradoRacionesServ.Image"), System.Drawing.Image)
        Me.opcPcaConcentradoRacionesServ.Name = "opcPcaConcentradoRacionesServ"
        Me.opcPcaConcentradoRacionesServ.Size = New System.Drawing.Size(255, 22)
        Me.opcPcaConcentradoRacionesServ.Tag = "0"
        Me.opcPcaConcentradoRacionesServ.Text = "&Concentrado de Raciones Servidas"
        '
        'opcPcaAdminMinDesarrolladas
        '
        Me.opcPcaAdminMinDesarrolladas.Image = CType(resources.GetObject("opcPcaAdminMinDesarrolladas.Image"), System.Drawing.Image)
        Me.opcPcaAdminMinDesarrolladas.Name = "opcPcaAdminMinDesarrolladas"
        Me.opcPcaAdminMinDesarrolladas.Size = New System.Drawing.Size(255, 22)
        Me.opcPcaAdminMinDesarrolladas.Text = "&Administrar Minutas Desarrolladas"
        '
        'opcPcaCalcularFormulasLacteas
        '
        Me.opcPcaCalcularFormulasLacteas.Image = CType(resources.GetObject("opcPcaCalcularFormulasLacteas.Image"), System.Drawing.Image)
        Me.opcPcaCalcularFormulasLacteas.Name = "opcPcaCalcularFormulasLacteas"
        Me.opcPcaCalcularFormulasLacteas.Size = New System.Drawing.Size(255, 22)
        Me.opcPcaCalcularFormulasLacteas.Text = "Calcular &Fórmulas Lácteas"
        '
        'opcPcaReportes
        '
        Me.opcPcaReportes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcPcaRptMinutasRDS, Me.opcPcaRptConcentradoYCenso, Me.opcPcaRptStock, Me.opcPcaRptOrdenCompra, Me.opcPcaRptConcentradoRaciones})
        Me.opcPcaReportes.Image = CType(resources.GetObject("opcPcaReportes.Image"), System.Drawing.Image)
        Me.opcPcaReportes.Name = "opcPcaReportes"
        Me.opcPcaReportes.Size = New System.Drawing.Size(213, 22)
        Me.opcPcaReportes.Text = "&Reportes"
        '
        'opcPcaRptMinutasRDS
        '
        Me.opcPcaRptMinutasRDS.Image = CType(resources.GetObject("opcPcaRptMinutasRDS.Image"), System.Drawing.Image)
        Me.opcPcaRptMinutasRDS.Name = "opcPcaRptMinutasRDS"
        Me.opcPcaRptMinutasRDS.Size = New System.Drawing.Size(264, 22)
        Me.opcPcaRptMinutasRDS.Text = "&Minutas por Régimen, Día y Servicio"
        '
        'opcPcaRptConcentradoYCenso
        '
        Me.opcPcaRptConcentradoYCenso.Image = CType(resources.GetObject("opcPcaRptConcentradoYCenso.Image"), System.Drawing.Image)
        Me.opcPcaRptConcentradoYCenso.Name = "opcPcaRptConcentradoYCenso"
        Me.opcPcaRptConcentradoYCenso.Size = New System.Drawing.Size(264, 22)
        Me.opcPcaRptConcentradoYCenso.Text = "&Concentrado y Censo"
        '
        'opcPcaRptStock
        '
        Me.opcPcaRptStock.Image = CType(resources.GetObject("opcPcaRptStock.Image"), System.Drawing.Image)
        Me.opcPcaRptStock.Name = "opcPcaRptStock"
        Me.opcPcaRptStock.Size = New System.Drawing.Size(264, 22)
        Me.opcPcaRptStock.Text = "&Stock"
        '
        'opcPcaRptOrdenCompra
        '
        Me.opcPcaRptOrdenCompra.Image = CType(resources.GetObject("opcPcaRptOrdenCompra.Image"), System.Drawing.Image)
        Me.opcPcaRptOrdenCompra.Name = "opcPcaRptOrdenCompra"
        Me.opcPcaRptOrdenCompra.Size = New System.Drawing.Size(264, 22)
        Me.opcPcaRptOrdenCompra.Text = "&Orden de Compra"
        '
        'opcPcaRptConcentradoRaciones
        '
        Me.opcPcaRptConcentradoRaciones.Image = CType(resources.GetObject("opcPcaRptConcentradoRaciones.Image"), System.Drawing.Image)
        Me.opcPcaRptConcentradoRaciones.Name = "opcPcaRptConcentradoRaciones"
        Me.opcPcaRptConcentradoRaciones.Size = New System.Drawing.Size(264, 22)
        Me.opcPcaRptConcentradoRaciones.Text = "&Concentrado de Raciones "
        '
        'opcPcaGenerarOrdenCompra
        '
        Me.opcPcaGenerarOrdenCompra.Image = CType(resources.GetObject("opcPcaGenerarOrdenCompra.Image"), System.Drawing.Image)
        Me.opcPcaGenerarOrdenCompra.Name = "opcPcaGenerarOrdenCompra"
        Me.opcPcaGenerarOrdenCompra.Size = New System.Drawing.Size(213, 22)
        Me.opcPcaGenerarOrdenCompra.Text = "&Generar Orden de Compra"
        '
        'MnuSistemas
        '
        Me.MnuSistemas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcSistDelegaciones, Me.opcSistUnidadMedica, Me.opcSistTipoBajas, Me.opcSistParentescos, Me.opcSistEdosCiviles, Me.opcSistTurnos, Me.opcSistDiscapacidades, Me.opcSistEntidadesFederativas, Me.opcSistConfiguarcion, Me.opcSistDocumentos, Me.opcSistDatosGuarderia, Me.opcSistPrefacura, Me.opcSistConsultarBitacora, Me.opcSistCierreMes, Me.opcSistSincronizar, Me.opcSistBuscarActualizacion, Me.SeparadorToolStrip1, Me.opcSistRecuperarRespaldo, Me.opcSistGenerarRespaldo, Me.opcSistConfigurarCamara, Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.opcSistActLicenciaBiométricos, Me.opcSisteSelecLectorBiometrico})
        Me.MnuSistemas.Name = "MnuSistemas"
        Me.MnuSistemas.Size = New System.Drawing.Size(60, 19)
        Me.MnuSistemas.Text = "&Sistema"
        '
        'opcSistDelegaciones
        '
        Me.opcSistDelegaciones.Enabled = False
        Me.opcSistDelegaciones.Name = "opcSistDelegaciones"
        Me.opcSistDelegaciones.Size = New System.Drawing.Size(231, 22)
        Me.opcSistDelegaciones.Tag = "30"
        Me.opcSistDelegaciones.Text = "&Delegaciones"
        Me.opcSistDelegaciones.Visible = False
        '
        'opcSistUnidadMedica
        '
        Me.opcSistUnidadMedica.Name = "opcSistUnidadMedica"
        Me.opcSistUnidadMedica.Size = New System.Drawing.Size(231, 22)
        Me.opcSistUnidadMedica.Tag = "31"
        Me.opcSistUnidadMedica.Text = "&Unidad Médica"
        Me.opcSistUnidadMedica.Visible = False
        '
        'opcSistTipoBajas
        '
        Me.opcSistTipoBajas.Enabled = False
        Me.opcSistTipoBajas.Name = "opcSistTipoBajas"
        Me.opcSistTipoBajas.Size = New System.Drawing.Size(231, 22)
        Me.opcSistTipoBajas.Tag = "32"
        Me.opcSistTipoBajas.Text = "&Tipo Bajas"
        Me.opcSistTipoBajas.Visible = False
        '
        'opcSistParentescos
        '
        Me.opcSistParentescos.Enabled = False
        Me.opcSistParentescos.Name = "opcSistParentescos"
        Me.opcSistParentescos.Size = New System.Drawing.Size(231, 22)
        Me.opcSistParentescos.Tag = "33"
        Me.opcSistParentescos.Text = "&Parentescos"
        Me.opcSistParentescos.Visible = False
        '
        'opcSistEdosCiviles
        '
        Me.opcSistEdosCiviles.Enabled = False
        Me.opcSistEdosCiviles.Name = "opcSistEdosCiviles"
        Me.opcSistEdosCiviles.Size = New System.Drawing.Size(231, 22)
        Me.opcSistEdosCiviles.Tag = "34"
        Me.opcSistEdosCiviles.Text = "&Estados Civil"
        Me.opcSistEdosCiviles.Visible = False
        '
        'opcSistTurnos
        '
        Me.opcSistTurnos.Enabled = False
        Me.opcSistTurnos.Name = "opcSistTurnos"
        Me.opcSistTurnos.Size = New System.Drawing.Size(231, 22)
        Me.opcSistTurnos.Tag = "35"
        Me.opcSistTurnos.Text = "Tu&rnos"
        Me.opcSistTurnos.Visible = False
        '
        'opcSistDiscapacidades
        '
        Me.opcSistDiscapacidades.CheckOnClick = True
        Me.opcSistDiscapacidades.Enabled = False
        Me.opcSistDiscapacidades.Name = "opcSistDiscapacidades"
        Me.opcSistDiscapacidades.Size = New System.Drawing.Size(231, 22)
        Me.opcSistDiscapacidades.Tag = "36"
        Me.opcSistDiscapacidades.Text = "&Discapacidades"
        Me.opcSistDiscapacidades.Visible = False
        '
        'opcSistEntidadesFederativas
        '
        Me.opcSistEntidadesFederativas.Enabled = False
        Me.opcSistEntidadesFederativas.Name = "opcSistEntidadesFederativas"
        Me.opcSistEntidadesFederativas.Size = New System.Drawing.Size(231, 22)
        Me.opcSistEntidadesFederativas.Tag = "37"
        Me.opcSistEntidadesFederativas.Text = "Entidades &Federativas"
        Me.opcSistEntidadesFederativas.Visible = False
        '
        'opcSistConfiguarcion
        '
        Me.opcSistConfiguarcion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcSistAcceso, Me.opcSistDiasNoLaborables, Me.opcSistSrvWindows})
        Me.opcSistConfiguarcion.Image = CType(resources.GetObject("opcSistConfiguarcion.Image"), System.Drawing.Image)
        Me.opcSistConfiguarcion.Name = "opcSistConfiguarcion"
        Me.opcSistConfiguarcion.Size = New System.Drawing.Size(231, 22)
        Me.opcSistConfiguarcion.Tag = "0"
        Me.opcSistConfiguarcion.Text = "&Configuración"
        '
        'opcSistAcceso
        '
        Me.opcSistAcceso.CheckOnClick = True
        Me.opcSistAcceso.Enabled = False
        Me.opcSistAcceso.Image = CType(resources.GetObject("opcSistAcceso.Image"), System.Drawing.Image)
        Me.opcSistAcceso.Name = "opcSistAcceso"
        Me.opcSistAcceso.Size = New System.Drawing.Size(247, 22)
        Me.opcSistAcceso.Tag = "42"
        Me.opcSistAcceso.Text = "&Acceso"
        '
        'opcSistDiasNoLaborables
        '
        Me.opcSistDiasNoLaborables.Enabled = False
        Me.opcSistDiasNoLaborables.Name = "opcSistDiasNoLaborables"
        Me.opcSistDiasNoLaborables.Size = New System.Drawing.Size(247, 22)
        Me.opcSistDiasNoLaborables.Tag = "38"
        Me.opcSistDiasNoLaborables.Text = "&Días No Laborales"
        Me.opcSistDiasNoLaborables.Visible = False
        '
        'opcSistSrvWindows
        '
        Me.opcSistSrvWindows.Enabled = False
        Me.opcSistSrvWindows.Image = CType(resources.GetObject("opcSistSrvWindows.Image"), System.Drawing.Image)
        Me.opcSistSrvWindows.Name = "opcSistSrvWindows"
        Me.opcSistSrvWindows.Size = New System.Drawing.Size(247, 22)
        Me.opcSistSrvWindows.Tag = "47"
        Me.opcSistSrvWindows.Text = "&Servicio Windows Sincronización"
        Me.opcSistSrvWindows.Visible = False
        '
        'opcSistDocumentos
        '
        Me.opcSistDocumentos.Enabled = False
        Me.opcSistDocumentos.Name = "opcSistDocumentos"
        Me.opcSistDocumentos.Size = New System.Drawing.Size(231, 22)
        Me.opcSistDocumentos.Tag = "39"
        Me.opcSistDocumentos.Text = "Doc&umentos"
        Me.opcSistDocumentos.Visible = False
        '
        'opcSistDatosGuarderia
        '
        Me.opcSistDatosGuarderia.Image = CType(resources.GetObject("opcSistDatosGuarderia.Image"), System.Drawing.Image)
        Me.opcSistDatosGuarderia.Name = "opcSistDatosGuarderia"
        Me.opcSistDatosGuarderia.Size = New System.Drawing.Size(231, 22)
        Me.opcSistDatosGuarderia.Tag = "0"
        Me.opcSistDatosGuarderia.Text = "Datos &Guarderia"
        '
        'opcSistPrefacura
        '
        Me.opcSistPrefacura.Enabled = False
        Me.opcSistPrefacura.Image = CType(resources.GetObject("opcSistPrefacura.Image"), System.Drawing.Image)
        Me.opcSistPrefacura.Name = "opcSistPrefacura"
        Me.opcSistPrefacura.Size = New System.Drawing.Size(231, 22)
        Me.opcSistPrefacura.Tag = "46"
        Me.opcSistPrefacura.Text = "PreF&actura"
        Me.opcSistPrefacura.Visible = False
        '
        'opcSistConsultarBitacora
        '
        Me.opcSistConsultarBitacora.Enabled = False
        Me.opcSistConsultarBitacora.Name = "opcSistConsultarBitacora"
        Me.opcSistConsultarBitacora.Size = New System.Drawing.Size(231, 22)
        Me.opcSistConsultarBitacora.Tag = "41"
        Me.opcSistConsultarBitacora.Text = "Consultar &Bitácora"
        Me.opcSistConsultarBitacora.Visible = False
        '
        'opcSistCierreMes
        '
        Me.opcSistCierreMes.Image = CType(resources.GetObject("opcSistCierreMes.Image"), System.Drawing.Image)
        Me.opcSistCierreMes.Name = "opcSistCierreMes"
        Me.opcSistCierreMes.Size = New System.Drawing.Size(231, 22)
        Me.opcSistCierreMes.Tag = "0"
        Me.opcSistCierreMes.Text = "Cierre de &Mes"
        '
        'opcSistSincronizar
        '
        Me.opcSistSincronizar.Image = CType(resources.GetObject("opcSistSincronizar.Image"), System.Drawing.Image)
        Me.opcSistSincronizar.Name = "opcSistSincronizar"
        Me.opcSistSincronizar.Size = New System.Drawing.Size(231, 22)
        Me.opcSistSincronizar.Tag = "0"
        Me.opcSistSincronizar.Text = "&Sincronizar"
        '
        'opcSistBuscarActualizacion
        '
        Me.opcSistBuscarActualizacion.Image = CType(resources.GetObject("opcSistBuscarActualizacion.Image"), System.Drawing.Image)
        Me.opcSistBuscarActualizacion.Name = "opcSistBuscarActualizacion"
        Me.opcSistBuscarActualizacion.Size = New System.Drawing.Size(231, 22)
        Me.opcSistBuscarActualizacion.Tag = "43"
        Me.opcSistBuscarActualizacion.Text = "Buscar Actuali&zación"
        Me.opcSistBuscarActualizacion.Visible = False
        '
        'SeparadorToolStrip1
        '
        Me.SeparadorToolStrip1.Name = "SeparadorToolStrip1"
        Me.SeparadorToolStrip1.Size = New System.Drawing.Size(228, 6)
        '
        'opcSistRecuperarRespaldo
        '
        Me.opcSistRecuperarRespaldo.Name = "opcSistRecuperarRespaldo"
        Me.opcSistRecuperarRespaldo.Size = New System.Drawing.Size(231, 22)
        Me.opcSistRecuperarRespaldo.Tag = "0"
        Me.opcSistRecuperarRespaldo.Text = "Recuperar Respa&ldo"
        Me.opcSistRecuperarRespaldo.Visible = False
        '
        'opcSistGenerarRespaldo
        '
        Me.opcSistGenerarRespaldo.Image = CType(resources.GetObject("opcSistGenerarRespaldo.Image"), System.Drawing.Image)
        Me.opcSistGenerarRespaldo.Name = "opcSistGenerarRespaldo"
        Me.opcSistGenerarRespaldo.Size = New System.Drawing.Size(231, 22)
        Me.opcSistGenerarRespaldo.Tag = "0"
        Me.opcSistGenerarRespaldo.Text = "Generar Respal&do"
        '
        'opcSistConfigurarCamara
        '
        Me.opcSistConfigurarCamara.Image = CType(resources.GetObject("opcSistConfigurarCamara.Image"), System.Drawing.Image)
        Me.opcSistConfigurarCamara.Name = "opcSistConfigurarCamara"
        Me.opcSistConfigurarCamara.Size = New System.Drawing.Size(231, 22)
        Me.opcSistConfigurarCamara.Text = "Co&nfigurar Cámara"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripMenuItem1.Text = "Mantenimiento a BD"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(228, 6)
        '
        'opcSistActLicenciaBiométricos
        '
        Me.opcSistActLicenciaBiométricos.Image = CType(resources.GetObject("opcSistActLicenciaBiométricos.Image"), System.Drawing.Image)
        Me.opcSistActLicenciaBiométricos.Name = "opcSistActLicenciaBiométricos"
        Me.opcSistActLicenciaBiométricos.Size = New System.Drawing.Size(231, 22)
        Me.opcSistActLicenciaBiométricos.Text = "&Activar Licencia Biométricos"
        '
        'opcSisteSelecLectorBiometrico
        '
        Me.opcSisteSelecLectorBiometrico.Image = CType(resources.GetObject("opcSisteSelecLectorBiometrico.Image"), System.Drawing.Image)
        Me.opcSisteSelecLectorBiometrico.Name = "opcSisteSelecLectorBiometrico"
        Me.opcSisteSelecLectorBiometrico.Size = New System.Drawing.Size(231, 22)
        Me.opcSisteSelecLectorBiometrico.Text = "Seleccionar Lector Biométrico"
        '
        'MnuConfiguracion
        '
        Me.MnuConfiguracion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.opcConfigCambioContrasena, Me.opcConfigParametros, Me.opcConfigCargaInicial})
        Me.MnuConfiguracion.Name = "MnuConfiguracion"
        Me.MnuConfiguracion.Size = New System.Drawing.Size(95, 19)
        Me.MnuConfiguracion.Text = "Co&nfiguración"
        Me.MnuConfiguracion.Visible = False
        '
        'opcConfigCambioContrasena
        '
        Me.opcConfigCambioContrasena.Name = "opcConfigCambioContrasena"
        Me.opcConfigCambioContrasena.Size = New System.Drawing.Size(193, 22)
        Me.opcConfigCambioContrasena.Tag = "40"
        Me.opcConfigCambioContrasena.Text = "&Cambio de contraseña"
        Me.opcConfigCambioContrasena.Visible = False
        '
        'opcConfigParametros
        '
        Me.opcConfigParametros.Enabled = False
        Me.opcConfigParametros.Name = "opcConfigParametros"
        Me.opcConfigParametros.Size = New System.Drawing.Size(193, 22)
        Me.opcConfigParametros.Tag = "50"
        Me.opcConfigParametros.Text = "&Parámetros"
        Me.opcConfigParametros.Visible = False
        '
        'opcConfigCargaInicial
        '
        Me.opcConfigCargaInicial.Name = "opcConfigCargaInicial"
        Me.opcConfigCargaInicial.Size = New System.Drawing.Size(193, 22)
        Me.opcConfigCargaInicial.Tag = "0"
        Me.opcConfigCargaInicial.Text = "Carga &Inicial"
        Me.opcConfigCargaInicial.Visible = False
        '
        'MnuAcercaDe
        '
        Me.MnuAcercaDe.Name = "MnuAcercaDe"
        Me.MnuAcercaDe.Size = New System.Drawing.Size(83, 19)
        Me.MnuAcercaDe.Text = "Acerca de ..."
        '
        'picAlarmaSolicitudesTramite
        '
        Me.picAlarmaSolicitudesTramite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaSolicitudesTramite.Image = CType(resources.GetObject("picAlarmaSolicitudesTramite.Image"), System.Drawing.Image)
        Me.picAlarmaSolicitudesTramite.Location = New System.Drawing.Point(482, 54)
        Me.picAlarmaSolicitudesTramite.Name = "picAlarmaSolicitudesTramite"
        Me.picAlarmaSolicitudesTramite.Size = New System.Drawing.Size(59, 92)
        Me.picAlarmaSolicitudesTramite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaSolicitudesTramite.TabIndex = 24
        Me.picAlarmaSolicitudesTramite.TabStop = False
        Me.picAlarmaSolicitudesTramite.Visible = False
        '
        'picAlarmaProximosACumplirCuatro
        '
        Me.picAlarmaProximosACumplirCuatro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAlarmaProximosACumplirCuatro.Image = CType(resources.GetObject("picAlarmaProximosACumplirCuatro.Image"), System.Drawing.Image)
        Me.picAlarmaProximosACumplirCuatro.Location = New System.Drawing.Point(357, 157)
        Me.picAlarmaProximosACumplirCuatro.Name = "picAlarmaProximosACumplirCuatro"
        Me.picAlarmaProximosACumplirCuatro.Size = New System.Drawing.Size(82, 83)
        Me.picAlarmaProximosACumplirCuatro.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAlarmaProximosACumplirCuatro.TabIndex = 26
        Me.picAlarmaProximosACumplirCuatro.TabStop = False
        Me.picAlarmaProximosACumplirCuatro.Visible = False
        '
        'PicAlarmaEncuestaBajas
        '
        Me.PicAlarmaEncuestaBajas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicAlarmaEncuestaBajas.Image = CType(resources.GetObject("PicAlarmaEncuestaBajas.Image"), System.Drawing.Image)
        Me.PicAlarmaEncuestaBajas.Location = New System.Drawing.Point(445, 157)
        Me.PicAlarmaEncuestaBajas.Name = "PicAlarmaEncuestaBajas"
        Me.PicAlarmaEncuestaBajas.Size = New System.Drawing.Size(73, 83)
        Me.PicAlarmaEncuestaBajas.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicAlarmaEncuestaBajas.TabIndex = 28
        Me.PicAlarmaEncuestaBajas.TabStop = False
        Me.PicAlarmaEncuestaBajas.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1007, 446)
        Me.Controls.Add(Me.PicAlarmaEncuestaBajas)
        Me.Controls.Add(Me.picAlarmaProximosACumplirCuatro)
        Me.Controls.Add(Me.picAlarmaSolicitudesTramite)
        Me.Controls.Add(Me.lblFechaActual)
        Me.Controls.Add(Me.picAlarmaStock)
        Me.Controls.Add(Me.picAlarmaBajaSINDO)
        Me.Controls.Add(Me.lblUltimaSync)
        Me.Controls.Add(Me.picAlarmaEstimulacion)
        Me.Controls.Add(Me.picAlarmasSync)
        Me.Controls.Add(Me.picAlarmaEvDNoAplicada)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.picAlarmaVigencias)
        Me.Controls.Add(Me.picAlarmaNinosConFaltas)
        Me.Controls.Add(Me.picAlarmaVacunas)
        Me.Controls.Add(Me.picAlarmaSinSalidas)
        Me.Controls.Add(Me.picAlarmaPesoTalla)
        Me.Controls.Add(Me.StatusBar11)
        Me.Controls.Add(Me.MenuMain1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuMain1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BELDETOR SmartClient"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picAlarmaStock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaBajaSINDO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaEstimulacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmasSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaEvDNoAplicada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaVigencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaNinosConFaltas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaVacunas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaSinSalidas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaPesoTalla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar11.ResumeLayout(False)
        Me.StatusBar11.PerformLayout()
        Me.MenuMain1.ResumeLayout(False)
        Me.MenuMain1.PerformLayout()
        CType(Me.picAlarmaSolicitudesTramite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAlarmaProximosACumplirCuatro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAlarmaEncuestaBajas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
