Partial Class frmAccionesPersonal
    Inherits IxdeVio.AbstractForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccionesPersonal))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gbAcciones = New System.Windows.Forms.GroupBox
        Me.btnEliminar = New System.Windows.Forms.Button
        Me.btnAgregar = New System.Windows.Forms.Button
        Me.btnModificar = New System.Windows.Forms.Button
        Me.btnConsultar = New System.Windows.Forms.Button
        Me.gbFolio = New System.Windows.Forms.GroupBox
        Me.txtCURP = New IxdeVio.TextValidator(Me.components)
        Me.btnBuscaFolio = New System.Windows.Forms.Button
        Me.txtFolio = New IxdeVio.TextValidator(Me.components)
        Me.lblNombrePersonal = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnLimpiar = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TextValidator1 = New IxdeVio.TextValidator(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextValidator2 = New IxdeVio.TextValidator(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextValidator3 = New IxdeVio.TextValidator(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextValidator4 = New IxdeVio.TextValidator(Me.components)
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextValidator5 = New IxdeVio.TextValidator(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextValidator6 = New IxdeVio.TextValidator(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextValidator7 = New IxdeVio.TextValidator(Me.components)
        Me.Label15 = New System.Windows.Forms.Label
        Me.TextValidator8 = New IxdeVio.TextValidator(Me.components)
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextValidator9 = New IxdeVio.TextValidator(Me.components)
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextValidator10 = New IxdeVio.TextValidator(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextValidator11 = New IxdeVio.TextValidator(Me.components)
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextValidator12 = New IxdeVio.TextValidator(Me.components)
        Me.Label21 = New System.Windows.Forms.Label
        Me.TextValidator13 = New IxdeVio.TextValidator(Me.components)
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextValidator14 = New IxdeVio.TextValidator(Me.components)
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextValidator15 = New IxdeVio.TextValidator(Me.components)
        Me.Label24 = New System.Windows.Forms.Label
        Me.tbIdiomas = New System.Windows.Forms.TabPage
        Me.pnBotonesIdiomas = New System.Windows.Forms.Panel
        Me.btnCancelarIdiomas = New System.Windows.Forms.Button
        Me.btnAceptarIdiomas = New System.Windows.Forms.Button
        Me.btnEliminarIdiomas = New System.Windows.Forms.Button
        Me.btnModificarIdiomas = New System.Windows.Forms.Button
        Me.btnAgregarIdiomas = New System.Windows.Forms.Button
        Me.gbIdiomas = New System.Windows.Forms.GroupBox
        Me.lblPorCompren = New System.Windows.Forms.Label
        Me.lblPorEscritura = New System.Windows.Forms.Label
        Me.lblPorHabla = New System.Windows.Forms.Label
        Me.lblPorLectura = New System.Windows.Forms.Label
        Me.txtIPLectura = New IxdeVio.TextValidator(Me.components)
        Me.cbIIdioma = New System.Windows.Forms.ComboBox
        Me.lblIPLectura = New System.Windows.Forms.Label
        Me.lblIPHabla = New System.Windows.Forms.Label
        Me.lblIPEscritura = New System.Windows.Forms.Label
        Me.txtIPHabla = New IxdeVio.TextValidator(Me.components)
        Me.txtIPEscritura = New IxdeVio.TextValidator(Me.components)
        Me.txtIPComprension = New IxdeVio.TextValidator(Me.components)
        Me.lblIPComprension = New System.Windows.Forms.Label
        Me.txtICentroEstudios = New IxdeVio.TextValidator(Me.components)
        Me.lblIPorcentaje = New System.Windows.Forms.Label
        Me.lblICentroEstudios = New System.Windows.Forms.Label
        Me.lblIIdioma = New System.Windows.Forms.Label
        Me.gbDgvIdiomas = New System.Windows.Forms.GroupBox
        Me.dgvIdiomas = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.siCvePersonalIdiomas = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tbExperienciaProfesional = New System.Windows.Forms.TabPage
        Me.pnBotonesExperienciaProfesional = New System.Windows.Forms.Panel
        Me.btnCancelarExperienciaProfesional = New System.Windows.Forms.Button
        Me.btnAceptarExperienciaProfesional = New System.Windows.Forms.Button
        Me.btnEliminarExperienciaProfesional = New System.Windows.Forms.Button
        Me.btnModificarExperienciaProfesional = New System.Windows.Forms.Button
        Me.btnAgregarExperienciaProfesional = New System.Windows.Forms.Button
        Me.gbExperienciaProfesional = New System.Windows.Forms.GroupBox
        Me.dtEPPeriodoHasta = New System.Windows.Forms.DateTimePicker
        Me.dtEPPeriodoDesde = New System.Windows.Forms.DateTimePicker
        Me.lblEPPeriodoHasta = New System.Windows.Forms.Label
        Me.txtEPTelefono = New IxdeVio.TextValidator(Me.components)
        Me.lblEPTelefono = New System.Windows.Forms.Label
        Me.txtEPReferencia = New IxdeVio.TextValidator(Me.components)
        Me.lblEPReferencia = New System.Windows.Forms.Label
        Me.txtEPFunciones = New IxdeVio.TextValidator(Me.components)
        Me.lblEPFunciones = New System.Windows.Forms.Label
        Me.txtEPPuesto = New IxdeVio.TextValidator(Me.components)
        Me.lblEPPuesto = New System.Windows.Forms.Label
        Me.txtEPCompania = New IxdeVio.TextValidator(Me.components)
        Me.lblEPCompania = New System.Windows.Forms.Label
        Me.lblEPPeriodoDesde = New System.Windows.Forms.Label
        Me.gbDgvExperienciaProfesional = New System.Windows.Forms.GroupBox
        Me.dgvExperienciaProfesional = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tbDatosComplementarios = New System.Windows.Forms.TabPage
        Me.pnBotonesDatosComplementarios = New System.Windows.Forms.Panel
        Me.btnCancelarDatosComplementarios = New System.Windows.Forms.Button
        Me.btnAceptarDatosComplementarios = New System.Windows.Forms.Button
        Me.btnEliminarDatosComplementarios = New System.Windows.Forms.Button
        Me.btnModificarDatosComplementarios = New System.Windows.Forms.Button
        Me.btnAgregarDatosComplementarios = New System.Windows.Forms.Button
        Me.gbDatosComplementarios = New System.Windows.Forms.GroupBox
        Me.dtDCPeriodoHasta = New System.Windows.Forms.DateTimePicker
        Me.dtDCPeriodoDesde = New System.Windows.Forms.DateTimePicker
        Me.lblDCPeriodoHasta = New System.Windows.Forms.Label
        Me.cbDCDocumento = New System.Windows.Forms.ComboBox
        Me.lblDCDocumento = New System.Windows.Forms.Label
        Me.txtDCLugar = New IxdeVio.TextValidator(Me.components)
        Me.lblDCLugar = New System.Windows.Forms.Label
        Me.txtDCCurso = New IxdeVio.TextValidator(Me.components)
        Me.lblDCCurso = New System.Windows.Forms.Label
        Me.txtDCHoras = New IxdeVio.TextValidator(Me.components)
        Me.lblDCHoras = New System.Windows.Forms.Label
        Me.lblDCPeriodoDesde = New System.Windows.Forms.Label
        Me.gbDgvDatosComplementarios = New System.Windows.Forms.GroupBox
        Me.dgvDatosComplementarios = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tbDatosAcademicos = New System.Windows.Forms.TabPage
        Me.pnBotonesDatosAcademicos = New System.Windows.Forms.Panel
        Me.btnCancelarDatosAcademicos = New System.Windows.Forms.Button
        Me.btnAceptarDatosAcademicos = New System.Windows.Forms.Button
        Me.btnEliminarDatosAcademicos = New System.Windows.Forms.Button
        Me.btnModificarDatosAcademicos = New System.Windows.Forms.Button
        Me.btnAgregarDatosAcademicos = New System.Windows.Forms.Button
        Me.gbDatosAcademicos = New System.Windows.Forms.GroupBox
        Me.dtDAPeriodoHasta = New System.Windows.Forms.DateTimePicker
        Me.dtDAPeriodoDesde = New System.Windows.Forms.DateTimePicker
        Me.cbDADocumento = New System.Windows.Forms.ComboBox
        Me.lblDADocumento = New System.Windows.Forms.Label
        Me.txtDAInstitucion = New IxdeVio.TextValidator(Me.components)
        Me.lblDAInstitucion = New System.Windows.Forms.Label
        Me.txtDACarrera = New IxdeVio.TextValidator(Me.components)
        Me.lblDACarrera = New System.Windows.Forms.Label
        Me.lblDAPeriodoHasta = New System.Windows.Forms.Label
        Me.lblDAPeriodoDesde = New System.Windows.Forms.Label
        Me.gbDgvDatosAcademicos = New System.Windows.Forms.GroupBox
        Me.dgvDatosAcademicos = New System.Windows.Forms.DataGridView
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.siCveDatoAcademico = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dDesde = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dHasta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sCarrera = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sInstitucion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.siCveDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tbDatosGenerales = New System.Windows.Forms.TabPage
        Me.gbOtrosDatos = New System.Windows.Forms.GroupBox
        Me.cbPSala = New System.Windows.Forms.ComboBox
        Me.lblPSala = New System.Windows.Forms.Label
        Me.cbPCategoria = New System.Windows.Forms.ComboBox
        Me.lblCategoria = New System.Windows.Forms.Label
        Me.txtPObservaciones = New IxdeVio.TextValidator(Me.components)
        Me.Label45 = New System.Windows.Forms.Label
        Me.cbPTurno = New System.Windows.Forms.ComboBox
        Me.lblPTurno = New System.Windows.Forms.Label
        Me.cbPEstadoContrato = New System.Windows.Forms.ComboBox
        Me.lblPEstado = New System.Windows.Forms.Label
        Me.gbPDatosPersonales = New System.Windows.Forms.GroupBox
        Me.lblPCURP = New System.Windows.Forms.Label
        Me.txtPCURP = New IxdeVio.TextValidator(Me.components)
        Me.cbPEstadoCivil = New System.Windows.Forms.ComboBox
        Me.lblPEstadoCivil = New System.Windows.Forms.Label
        Me.lblANSS = New System.Windows.Forms.Label
        Me.txtPNSS = New IxdeVio.TextValidator(Me.components)
        Me.txtPNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblPNombre = New System.Windows.Forms.Label
        Me.txtPApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblPApellidoMaterno = New System.Windows.Forms.Label
        Me.txtPApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblPApellidoPaterno = New System.Windows.Forms.Label
        Me.gbPDomicilio = New System.Windows.Forms.GroupBox
        Me.lblPTelefono = New System.Windows.Forms.Label
        Me.txtPTelefonoCelular = New IxdeVio.TextValidator(Me.components)
        Me.txtPTelefono = New IxdeVio.TextValidator(Me.components)
        Me.cbPMunicipio = New System.Windows.Forms.ComboBox
        Me.lblPTelefonoCelular = New System.Windows.Forms.Label
        Me.lblPDelegacionMunicipio = New System.Windows.Forms.Label
        Me.lblPEmail = New System.Windows.Forms.Label
        Me.txtPEmail = New IxdeVio.TextValidator(Me.components)
        Me.cbPEntidadFederativa = New System.Windows.Forms.ComboBox
        Me.lblPEntidadFederativa = New System.Windows.Forms.Label
        Me.txtPColonia = New IxdeVio.TextValidator(Me.components)
        Me.lblPColonia = New System.Windows.Forms.Label
        Me.txtPCodigoPostal = New IxdeVio.TextValidator(Me.components)
        Me.lblPCP = New System.Windows.Forms.Label
        Me.txtPNumeroInterior = New IxdeVio.TextValidator(Me.components)
        Me.lblPNumeroInterior = New System.Windows.Forms.Label
        Me.txtPNumeroExterior = New IxdeVio.TextValidator(Me.components)
        Me.lblPNumeroExterior = New System.Windows.Forms.Label
        Me.txtPCalle = New IxdeVio.TextValidator(Me.components)
        Me.lblPCalle = New System.Windows.Forms.Label
        Me.gbDgvPersonal = New System.Windows.Forms.GroupBox
        Me.dgvPersonal = New System.Windows.Forms.DataGridView
        Me.sCURP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sApellidoPaterno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sApellidoMaterno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNSS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sObservaciones = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tcAcciones = New System.Windows.Forms.TabControl
        Me.tbHuellaDigital = New System.Windows.Forms.TabPage
        Me.pnBotonesHuella = New System.Windows.Forms.Panel
        Me.btnCancelarHuella = New System.Windows.Forms.Button
        Me.btnAceptarHuella = New System.Windows.Forms.Button
        Me.btnEliminarHuella = New System.Windows.Forms.Button
        Me.btnModificarHuella = New System.Windows.Forms.Button
        Me.btnAgregarHuella = New System.Windows.Forms.Button
        Me.gbHuella = New System.Windows.Forms.GroupBox
        Me.pbHuella = New Neurotec.Biometrics.Gui.NFingerView
        Me.lblMensajeHuella = New System.Windows.Forms.Label
        Me.pbDedoSeleccionado = New System.Windows.Forms.PictureBox
        Me.lbScannerList = New System.Windows.Forms.ListBox
        Me.cbHDedo = New System.Windows.Forms.ComboBox
        Me.cbHMano = New System.Windows.Forms.ComboBox
        Me.lblDedo = New System.Windows.Forms.Label
        Me.lblPMano = New System.Windows.Forms.Label
        Me.gbDgvHuella = New System.Windows.Forms.GroupBox
        Me.dgvHuella = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FechaRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ilEstadoDatos = New System.Windows.Forms.ImageList(Me.components)
        Me.ilHuella = New System.Windows.Forms.ImageList(Me.components)
        Me.txtEstadoLector = New System.Windows.Forms.Label
        Me.pbEstadoHuella = New System.Windows.Forms.PictureBox
        Me.ilEstadoHuella = New System.Windows.Forms.ImageList(Me.components)
        Me.gbAcciones.SuspendLayout()
        Me.gbFolio.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tbIdiomas.SuspendLayout()
        Me.pnBotonesIdiomas.SuspendLayout()
        Me.gbIdiomas.SuspendLayout()
        Me.gbDgvIdiomas.SuspendLayout()
        CType(Me.dgvIdiomas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbExperienciaProfesional.SuspendLayout()
        Me.pnBotonesExperienciaProfesional.SuspendLayout()
        Me.gbExperienciaProfesional.SuspendLayout()
        Me.gbDgvExperienciaProfesional.SuspendLayout()
        CType(Me.dgvExperienciaProfesional, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbDatosComplementarios.SuspendLayout()
        Me.pnBotonesDatosComplementarios.SuspendLayout()
        Me.gbDatosComplementarios.SuspendLayout()
        Me.gbDgvDatosComplementarios.SuspendLayout()
        CType(Me.dgvDatosComplementarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbDatosAcademicos.SuspendLayout()
        Me.pnBotonesDatosAcademicos.SuspendLayout()
        Me.gbDatosAcademicos.SuspendLayout()
        Me.gbDgvDatosAcademicos.SuspendLayout()
        CType(Me.dgvDatosAcademicos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbDatosGenerales.SuspendLayout()
        Me.gbOtrosDatos.SuspendLayout()
        Me.gbPDatosPersonales.SuspendLayout()
        Me.gbPDomicilio.SuspendLayout()
        Me.gbDgvPersonal.SuspendLayout()
        CType(Me.dgvPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcAcciones.SuspendLayout()
        Me.tbHuellaDigital.SuspendLayout()
        Me.pnBotonesHuella.SuspendLayout()
        Me.gbHuella.SuspendLayout()
        CType(Me.pbDedoSeleccionado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDgvHuella.SuspendLayout()
        CType(Me.dgvHuella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbEstadoHuella, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbAcciones
        '
        Me.gbAcciones.BackColor = System.Drawing.Color.White
        Me.gbAcciones.Controls.Add(Me.btnEliminar)
        Me.gbAcciones.Controls.Add(Me.btnAgregar)
        Me.gbAcciones.Controls.Add(Me.btnModificar)
        Me.gbAcciones.Controls.Add(Me.btnConsultar)
        Me.gbAcciones.Location = New System.Drawing.Point(8, 8)
        Me.gbAcciones.Name = "gbAcciones"
        Me.gbAcciones.Size = New System.Drawing.Size(357, 48)
        Me.gbAcciones.TabIndex = 0
        Me.gbAcciones.TabStop = False
        Me.gbAcciones.Text = "Acción"
        '
        'btnEliminar
        '
        Me.btnEliminar.Location = New System.Drawing.Point(272, 16)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminar.TabIndex = 3
        Me.btnEliminar.Text = "&Eliminar"
        Me.btnEliminar.UseVisualStyleBackColor = True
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
        Me.gbFolio.Controls.Add(Me.txtCURP)
        Me.gbFolio.Controls.Add(Me.btnBuscaFolio)
        Me.gbFolio.Location = New System.Drawing.Point(607, 8)
        Me.gbFolio.Name = "gbFolio"
        Me.gbFolio.Size = New System.Drawing.Size(213, 48)
        Me.gbFolio.TabIndex = 1
        Me.gbFolio.TabStop = False
        Me.gbFolio.Text = "CURP"
        '
        'txtCURP
        '
        Me.txtCURP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCURP.Enabled = False
        Me.txtCURP.Location = New System.Drawing.Point(10, 20)
        Me.txtCURP.MaskSize = 18
        Me.txtCURP.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtCURP.MaxLength = 18
        Me.txtCURP.Name = "txtCURP"
        Me.txtCURP.Pattern = Nothing
        Me.txtCURP.Requerido = False
        Me.txtCURP.Size = New System.Drawing.Size(142, 20)
        Me.txtCURP.TabIndex = 1
        Me.txtCURP.UpperCase = "True"
        '
        'btnBuscaFolio
        '
        Me.btnBuscaFolio.BackColor = System.Drawing.Color.White
        Me.btnBuscaFolio.Image = CType(resources.GetObject("btnBuscaFolio.Image"), System.Drawing.Image)
        Me.btnBuscaFolio.Location = New System.Drawing.Point(165, 16)
        Me.btnBuscaFolio.Name = "btnBuscaFolio"
        Me.btnBuscaFolio.Size = New System.Drawing.Size(32, 24)
        Me.btnBuscaFolio.TabIndex = 2
        Me.btnBuscaFolio.UseVisualStyleBackColor = True
        '
        'txtFolio
        '
        Me.txtFolio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolio.Enabled = False
        Me.txtFolio.Location = New System.Drawing.Point(489, 28)
        Me.txtFolio.MaskSize = 8
        Me.txtFolio.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtFolio.MaxLength = 8
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Pattern = Nothing
        Me.txtFolio.Requerido = False
        Me.txtFolio.Size = New System.Drawing.Size(112, 20)
        Me.txtFolio.TabIndex = 0
        Me.txtFolio.UpperCase = "True"
        Me.txtFolio.Visible = False
        '
        'lblNombrePersonal
        '
        Me.lblNombrePersonal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombrePersonal.Location = New System.Drawing.Point(8, 56)
        Me.lblNombrePersonal.Name = "lblNombrePersonal"
        Me.lblNombrePersonal.Size = New System.Drawing.Size(816, 16)
        Me.lblNombrePersonal.TabIndex = 2
        Me.lblNombrePersonal.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(572, 612)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(76, 23)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(660, 612)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(76, 23)
        Me.btnLimpiar.TabIndex = 6
        Me.btnLimpiar.Text = "&Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(748, 612)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(76, 23)
        Me.btnSalir.TabIndex = 7
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 360)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(608, 42)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(496, 15)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(39, 17)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "No"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(440, 15)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(34, 17)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Si"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(320, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Puede dar de baja :"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.DateTimePicker1.CustomFormat = ""
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(128, 15)
        Me.DateTimePicker1.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowUpDown = True
        Me.DateTimePicker1.Size = New System.Drawing.Size(96, 20)
        Me.DateTimePicker1.TabIndex = 1
        Me.DateTimePicker1.Value = New Date(2003, 8, 12, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Fecha Baja SINDO :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 316)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(608, 44)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Certificación de Derechos"
        Me.GroupBox2.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(129, 16)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(400, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Derecho al Servicio :"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextValidator1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.TextValidator2)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TextValidator3)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.ComboBox2)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.TextValidator4)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.TextValidator5)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.TextValidator6)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.TextValidator7)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.TextValidator8)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.TextValidator9)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.TextValidator10)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TextValidator11)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.TextBox2)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.TextValidator12)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.TextValidator13)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.TextValidator14)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.TextValidator15)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(608, 298)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Empresa"
        '
        'TextValidator1
        '
        Me.TextValidator1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator1.Location = New System.Drawing.Point(112, 272)
        Me.TextValidator1.MaskSize = 200
        Me.TextValidator1.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator1.MaxLength = 200
        Me.TextValidator1.Multiline = True
        Me.TextValidator1.Name = "TextValidator1"
        Me.TextValidator1.Pattern = Nothing
        Me.TextValidator1.Requerido = False
        Me.TextValidator1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextValidator1.Size = New System.Drawing.Size(472, 20)
        Me.TextValidator1.TabIndex = 38
        Me.TextValidator1.UpperCase = "True"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 266)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 29)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Observaciones de Horario :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(245, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 12)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "hh:mm"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(152, 260)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 12)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "hh:mm"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(284, 248)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "hrs."
        '
        'TextValidator2
        '
        Me.TextValidator2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator2.Location = New System.Drawing.Point(242, 240)
        Me.TextValidator2.MaskSize = 5
        Me.TextValidator2.MaskType = IxdeVio.TextValidator.Types.Hora24
        Me.TextValidator2.MaxLength = 5
        Me.TextValidator2.Name = "TextValidator2"
        Me.TextValidator2.Pattern = Nothing
        Me.TextValidator2.Requerido = False
        Me.TextValidator2.Size = New System.Drawing.Size(40, 20)
        Me.TextValidator2.TabIndex = 33
        Me.TextValidator2.UpperCase = "True"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(191, 248)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "hrs a las :"
        '
        'TextValidator3
        '
        Me.TextValidator3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator3.Location = New System.Drawing.Point(149, 240)
        Me.TextValidator3.MaskSize = 5
        Me.TextValidator3.MaskType = IxdeVio.TextValidator.Types.Hora24
        Me.TextValidator3.MaxLength = 5
        Me.TextValidator3.Name = "TextValidator3"
        Me.TextValidator3.Pattern = Nothing
        Me.TextValidator3.Requerido = True
        Me.TextValidator3.Size = New System.Drawing.Size(40, 20)
        Me.TextValidator3.TabIndex = 31
        Me.TextValidator3.UpperCase = "True"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 13)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Horario de Trabajo de las :"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(386, 216)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(216, 21)
        Me.ComboBox1.TabIndex = 29
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(325, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 30)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Delegación/Municipio :"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(119, 216)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox2.TabIndex = 27
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 218)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Entidad Federativa :"
        '
        'TextValidator4
        '
        Me.TextValidator4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator4.Location = New System.Drawing.Point(112, 192)
        Me.TextValidator4.MaskSize = 60
        Me.TextValidator4.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator4.MaxLength = 60
        Me.TextValidator4.Name = "TextValidator4"
        Me.TextValidator4.Pattern = Nothing
        Me.TextValidator4.Requerido = True
        Me.TextValidator4.Size = New System.Drawing.Size(480, 20)
        Me.TextValidator4.TabIndex = 25
        Me.TextValidator4.UpperCase = "True"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Colonia :"
        '
        'TextValidator5
        '
        Me.TextValidator5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator5.Location = New System.Drawing.Point(526, 168)
        Me.TextValidator5.MaskSize = 5
        Me.TextValidator5.MaskType = IxdeVio.TextValidator.Types.CP
        Me.TextValidator5.MaxLength = 5
        Me.TextValidator5.Name = "TextValidator5"
        Me.TextValidator5.Pattern = Nothing
        Me.TextValidator5.Requerido = True
        Me.TextValidator5.Size = New System.Drawing.Size(72, 20)
        Me.TextValidator5.TabIndex = 23
        Me.TextValidator5.UpperCase = "True"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(491, 170)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "C.P. :"
        '
        'TextValidator6
        '
        Me.TextValidator6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator6.Location = New System.Drawing.Point(353, 168)
        Me.TextValidator6.MaskSize = 30
        Me.TextValidator6.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator6.MaxLength = 30
        Me.TextValidator6.Name = "TextValidator6"
        Me.TextValidator6.Pattern = Nothing
        Me.TextValidator6.Requerido = False
        Me.TextValidator6.Size = New System.Drawing.Size(136, 20)
        Me.TextValidator6.TabIndex = 21
        Me.TextValidator6.UpperCase = "True"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(296, 170)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 13)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Num. Int. :"
        '
        'TextValidator7
        '
        Me.TextValidator7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator7.Location = New System.Drawing.Point(112, 168)
        Me.TextValidator7.MaskSize = 30
        Me.TextValidator7.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator7.MaxLength = 30
        Me.TextValidator7.Name = "TextValidator7"
        Me.TextValidator7.Pattern = Nothing
        Me.TextValidator7.Requerido = True
        Me.TextValidator7.Size = New System.Drawing.Size(184, 20)
        Me.TextValidator7.TabIndex = 19
        Me.TextValidator7.UpperCase = "True"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 170)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "Num. Ext. :"
        '
        'TextValidator8
        '
        Me.TextValidator8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator8.Location = New System.Drawing.Point(112, 144)
        Me.TextValidator8.MaskSize = 60
        Me.TextValidator8.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator8.MaxLength = 60
        Me.TextValidator8.Name = "TextValidator8"
        Me.TextValidator8.Pattern = Nothing
        Me.TextValidator8.Requerido = True
        Me.TextValidator8.Size = New System.Drawing.Size(480, 20)
        Me.TextValidator8.TabIndex = 17
        Me.TextValidator8.UpperCase = "True"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 144)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(36, 13)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Calle :"
        '
        'TextValidator9
        '
        Me.TextValidator9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator9.Location = New System.Drawing.Point(525, 120)
        Me.TextValidator9.MaskSize = 10
        Me.TextValidator9.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator9.MaxLength = 10
        Me.TextValidator9.Name = "TextValidator9"
        Me.TextValidator9.Pattern = Nothing
        Me.TextValidator9.Requerido = False
        Me.TextValidator9.Size = New System.Drawing.Size(72, 20)
        Me.TextValidator9.TabIndex = 15
        Me.TextValidator9.UpperCase = "True"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(489, 120)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 13)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Exts. :"
        '
        'TextValidator10
        '
        Me.TextValidator10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator10.Location = New System.Drawing.Point(352, 120)
        Me.TextValidator10.MaskSize = 30
        Me.TextValidator10.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator10.MaxLength = 30
        Me.TextValidator10.Name = "TextValidator10"
        Me.TextValidator10.Pattern = Nothing
        Me.TextValidator10.Requerido = True
        Me.TextValidator10.Size = New System.Drawing.Size(136, 20)
        Me.TextValidator10.TabIndex = 13
        Me.TextValidator10.UpperCase = "True"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(297, 120)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 13)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Teléfono :"
        '
        'TextValidator11
        '
        Me.TextValidator11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator11.Location = New System.Drawing.Point(112, 120)
        Me.TextValidator11.MaskSize = 40
        Me.TextValidator11.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator11.MaxLength = 40
        Me.TextValidator11.Name = "TextValidator11"
        Me.TextValidator11.Pattern = Nothing
        Me.TextValidator11.Requerido = True
        Me.TextValidator11.Size = New System.Drawing.Size(184, 20)
        Me.TextValidator11.TabIndex = 11
        Me.TextValidator11.UpperCase = "True"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 120)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Puesto :"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(112, 96)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(392, 20)
        Me.TextBox2.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 13)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Modalidad :"
        '
        'TextValidator12
        '
        Me.TextValidator12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator12.Enabled = False
        Me.TextValidator12.Location = New System.Drawing.Point(416, 72)
        Me.TextValidator12.MaskSize = 11
        Me.TextValidator12.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator12.Name = "TextValidator12"
        Me.TextValidator12.Pattern = Nothing
        Me.TextValidator12.Requerido = False
        Me.TextValidator12.Size = New System.Drawing.Size(176, 20)
        Me.TextValidator12.TabIndex = 7
        Me.TextValidator12.UpperCase = "True"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(360, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 13)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Matrícula :"
        '
        'TextValidator13
        '
        Me.TextValidator13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator13.Enabled = False
        Me.TextValidator13.Location = New System.Drawing.Point(112, 72)
        Me.TextValidator13.MaskSize = 15
        Me.TextValidator13.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator13.Name = "TextValidator13"
        Me.TextValidator13.Pattern = Nothing
        Me.TextValidator13.Requerido = False
        Me.TextValidator13.Size = New System.Drawing.Size(184, 20)
        Me.TextValidator13.TabIndex = 5
        Me.TextValidator13.UpperCase = "True"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(16, 64)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(88, 26)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Clave de Adscripción :"
        '
        'TextValidator14
        '
        Me.TextValidator14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator14.Location = New System.Drawing.Point(112, 48)
        Me.TextValidator14.MaskSize = 80
        Me.TextValidator14.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.TextValidator14.MaxLength = 80
        Me.TextValidator14.Name = "TextValidator14"
        Me.TextValidator14.Pattern = Nothing
        Me.TextValidator14.Requerido = True
        Me.TextValidator14.Size = New System.Drawing.Size(480, 20)
        Me.TextValidator14.TabIndex = 3
        Me.TextValidator14.UpperCase = "True"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 50)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 13)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Razón Social :"
        '
        'TextValidator15
        '
        Me.TextValidator15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextValidator15.Location = New System.Drawing.Point(112, 24)
        Me.TextValidator15.MaskSize = 11
        Me.TextValidator15.MaskType = IxdeVio.TextValidator.Types.NRP
        Me.TextValidator15.MaxLength = 11
        Me.TextValidator15.Name = "TextValidator15"
        Me.TextValidator15.Pattern = Nothing
        Me.TextValidator15.Requerido = True
        Me.TextValidator15.Size = New System.Drawing.Size(136, 20)
        Me.TextValidator15.TabIndex = 1
        Me.TextValidator15.UpperCase = "True"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(16, 24)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(94, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Registro Patronal :"
        '
        'tbIdiomas
        '
        Me.tbIdiomas.BackColor = System.Drawing.Color.White
        Me.tbIdiomas.Controls.Add(Me.pnBotonesIdiomas)
        Me.tbIdiomas.Controls.Add(Me.gbIdiomas)
        Me.tbIdiomas.Controls.Add(Me.gbDgvIdiomas)
        Me.tbIdiomas.Location = New System.Drawing.Point(4, 23)
        Me.tbIdiomas.Name = "tbIdiomas"
        Me.tbIdiomas.Padding = New System.Windows.Forms.Padding(3)
        Me.tbIdiomas.Size = New System.Drawing.Size(809, 504)
        Me.tbIdiomas.TabIndex = 4
        Me.tbIdiomas.Text = "Idiomas"
        Me.tbIdiomas.UseVisualStyleBackColor = True
        '
        'pnBotonesIdiomas
        '
        Me.pnBotonesIdiomas.Controls.Add(Me.btnCancelarIdiomas)
        Me.pnBotonesIdiomas.Controls.Add(Me.btnAceptarIdiomas)
        Me.pnBotonesIdiomas.Controls.Add(Me.btnEliminarIdiomas)
        Me.pnBotonesIdiomas.Controls.Add(Me.btnModificarIdiomas)
        Me.pnBotonesIdiomas.Controls.Add(Me.btnAgregarIdiomas)
        Me.pnBotonesIdiomas.Location = New System.Drawing.Point(306, 457)
        Me.pnBotonesIdiomas.Name = "pnBotonesIdiomas"
        Me.pnBotonesIdiomas.Size = New System.Drawing.Size(487, 35)
        Me.pnBotonesIdiomas.TabIndex = 2
        '
        'btnCancelarIdiomas
        '
        Me.btnCancelarIdiomas.Location = New System.Drawing.Point(400, 6)
        Me.btnCancelarIdiomas.Name = "btnCancelarIdiomas"
        Me.btnCancelarIdiomas.Size = New System.Drawing.Size(72, 24)
        Me.btnCancelarIdiomas.TabIndex = 4
        Me.btnCancelarIdiomas.Text = "&Cancelar"
        Me.btnCancelarIdiomas.UseVisualStyleBackColor = True
        '
        'btnAceptarIdiomas
        '
        Me.btnAceptarIdiomas.Location = New System.Drawing.Point(312, 6)
        Me.btnAceptarIdiomas.Name = "btnAceptarIdiomas"
        Me.btnAceptarIdiomas.Size = New System.Drawing.Size(72, 24)
        Me.btnAceptarIdiomas.TabIndex = 3
        Me.btnAceptarIdiomas.Text = "&Aceptar"
        Me.btnAceptarIdiomas.UseVisualStyleBackColor = True
        '
        'btnEliminarIdiomas
        '
        Me.btnEliminarIdiomas.Location = New System.Drawing.Point(186, 6)
        Me.btnEliminarIdiomas.Name = "btnEliminarIdiomas"
        Me.btnEliminarIdiomas.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminarIdiomas.TabIndex = 2
        Me.btnEliminarIdiomas.Text = "&Eliminar"
        Me.btnEliminarIdiomas.UseVisualStyleBackColor = True
        '
        'btnModificarIdiomas
        '
        Me.btnModificarIdiomas.Location = New System.Drawing.Point(12, 6)
        Me.btnModificarIdiomas.Name = "btnModificarIdiomas"
        Me.btnModificarIdiomas.Size = New System.Drawing.Size(72, 24)
        Me.btnModificarIdiomas.TabIndex = 0
        Me.btnModificarIdiomas.Text = "&Modificar"
        Me.btnModificarIdiomas.UseVisualStyleBackColor = True
        '
        'btnAgregarIdiomas
        '
        Me.btnAgregarIdiomas.Location = New System.Drawing.Point(98, 6)
        Me.btnAgregarIdiomas.Name = "btnAgregarIdiomas"
        Me.btnAgregarIdiomas.Size = New System.Drawing.Size(72, 24)
        Me.btnAgregarIdiomas.TabIndex = 1
        Me.btnAgregarIdiomas.Text = "&Agregar"
        Me.btnAgregarIdiomas.UseVisualStyleBackColor = True
        '
        'gbIdiomas
        '
        Me.gbIdiomas.Controls.Add(Me.lblPorCompren)
        Me.gbIdiomas.Controls.Add(Me.lblPorEscritura)
        Me.gbIdiomas.Controls.Add(Me.lblPorHabla)
        Me.gbIdiomas.Controls.Add(Me.lblPorLectura)
        Me.gbIdiomas.Controls.Add(Me.txtIPLectura)
        Me.gbIdiomas.Controls.Add(Me.cbIIdioma)
        Me.gbIdiomas.Controls.Add(Me.lblIPLectura)
        Me.gbIdiomas.Controls.Add(Me.lblIPHabla)
        Me.gbIdiomas.Controls.Add(Me.lblIPEscritura)
        Me.gbIdiomas.Controls.Add(Me.txtIPHabla)
        Me.gbIdiomas.Controls.Add(Me.txtIPEscritura)
        Me.gbIdiomas.Controls.Add(Me.txtIPComprension)
        Me.gbIdiomas.Controls.Add(Me.lblIPComprension)
        Me.gbIdiomas.Controls.Add(Me.txtICentroEstudios)
        Me.gbIdiomas.Controls.Add(Me.lblIPorcentaje)
        Me.gbIdiomas.Controls.Add(Me.lblICentroEstudios)
        Me.gbIdiomas.Controls.Add(Me.lblIIdioma)
        Me.gbIdiomas.Location = New System.Drawing.Point(16, 183)
        Me.gbIdiomas.Name = "gbIdiomas"
        Me.gbIdiomas.Size = New System.Drawing.Size(777, 109)
        Me.gbIdiomas.TabIndex = 1
        Me.gbIdiomas.TabStop = False
        Me.gbIdiomas.Text = "Idiomas"
        '
        'lblPorCompren
        '
        Me.lblPorCompren.AutoSize = True
        Me.lblPorCompren.Location = New System.Drawing.Point(756, 81)
        Me.lblPorCompren.Name = "lblPorCompren"
        Me.lblPorCompren.Size = New System.Drawing.Size(15, 13)
        Me.lblPorCompren.TabIndex = 16
        Me.lblPorCompren.Text = "%"
        '
        'lblPorEscritura
        '
        Me.lblPorEscritura.AutoSize = True
        Me.lblPorEscritura.Location = New System.Drawing.Point(573, 81)
        Me.lblPorEscritura.Name = "lblPorEscritura"
        Me.lblPorEscritura.Size = New System.Drawing.Size(15, 13)
        Me.lblPorEscritura.TabIndex = 13
        Me.lblPorEscritura.Text = "%"
        '
        'lblPorHabla
        '
        Me.lblPorHabla.AutoSize = True
        Me.lblPorHabla.Location = New System.Drawing.Point(385, 81)
        Me.lblPorHabla.Name = "lblPorHabla"
        Me.lblPorHabla.Size = New System.Drawing.Size(15, 13)
        Me.lblPorHabla.TabIndex = 10
        Me.lblPorHabla.Text = "%"
        '
        'lblPorLectura
        '
        Me.lblPorLectura.AutoSize = True
        Me.lblPorLectura.Location = New System.Drawing.Point(206, 81)
        Me.lblPorLectura.Name = "lblPorLectura"
        Me.lblPorLectura.Size = New System.Drawing.Size(15, 13)
        Me.lblPorLectura.TabIndex = 7
        Me.lblPorLectura.Text = "%"
        '
        'txtIPLectura
        '
        Me.txtIPLectura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIPLectura.Location = New System.Drawing.Point(156, 74)
        Me.txtIPLectura.MaskSize = 3
        Me.txtIPLectura.MaskType = IxdeVio.TextValidator.Types.Porcentaje
        Me.txtIPLectura.MaxLength = 3
        Me.txtIPLectura.Name = "txtIPLectura"
        Me.txtIPLectura.Pattern = Nothing
        Me.txtIPLectura.Requerido = True
        Me.txtIPLectura.Size = New System.Drawing.Size(49, 20)
        Me.txtIPLectura.TabIndex = 6
        Me.txtIPLectura.UpperCase = "True"
        '
        'cbIIdioma
        '
        Me.cbIIdioma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIIdioma.FormattingEnabled = True
        Me.cbIIdioma.Location = New System.Drawing.Point(110, 19)
        Me.cbIIdioma.Name = "cbIIdioma"
        Me.cbIIdioma.Size = New System.Drawing.Size(160, 21)
        Me.cbIIdioma.TabIndex = 1
        '
        'lblIPLectura
        '
        Me.lblIPLectura.AutoSize = True
        Me.lblIPLectura.Location = New System.Drawing.Point(107, 81)
        Me.lblIPLectura.Name = "lblIPLectura"
        Me.lblIPLectura.Size = New System.Drawing.Size(43, 13)
        Me.lblIPLectura.TabIndex = 5
        Me.lblIPLectura.Text = "Lectura"
        '
        'lblIPHabla
        '
        Me.lblIPHabla.AutoSize = True
        Me.lblIPHabla.Location = New System.Drawing.Point(291, 81)
        Me.lblIPHabla.Name = "lblIPHabla"
        Me.lblIPHabla.Size = New System.Drawing.Size(35, 13)
        Me.lblIPHabla.TabIndex = 8
        Me.lblIPHabla.Text = "Habla"
        '
        'lblIPEscritura
        '
        Me.lblIPEscritura.AutoSize = True
        Me.lblIPEscritura.Location = New System.Drawing.Point(468, 81)
        Me.lblIPEscritura.Name = "lblIPEscritura"
        Me.lblIPEscritura.Size = New System.Drawing.Size(48, 13)
        Me.lblIPEscritura.TabIndex = 11
        Me.lblIPEscritura.Text = "Escritura"
        '
        'txtIPHabla
        '
        Me.txtIPHabla.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIPHabla.Location = New System.Drawing.Point(335, 74)
        Me.txtIPHabla.MaskSize = 3
        Me.txtIPHabla.MaskType = IxdeVio.TextValidator.Types.Porcentaje
        Me.txtIPHabla.MaxLength = 3
        Me.txtIPHabla.Name = "txtIPHabla"
        Me.txtIPHabla.Pattern = Nothing
        Me.txtIPHabla.Requerido = True
        Me.txtIPHabla.Size = New System.Drawing.Size(49, 20)
        Me.txtIPHabla.TabIndex = 9
        Me.txtIPHabla.UpperCase = "True"
        '
        'txtIPEscritura
        '
        Me.txtIPEscritura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIPEscritura.Location = New System.Drawing.Point(522, 74)
        Me.txtIPEscritura.MaskSize = 3
        Me.txtIPEscritura.MaskType = IxdeVio.TextValidator.Types.Porcentaje
        Me.txtIPEscritura.MaxLength = 3
        Me.txtIPEscritura.Name = "txtIPEscritura"
        Me.txtIPEscritura.Pattern = Nothing
        Me.txtIPEscritura.Requerido = True
        Me.txtIPEscritura.Size = New System.Drawing.Size(49, 20)
        Me.txtIPEscritura.TabIndex = 12
        Me.txtIPEscritura.UpperCase = "True"
        '
        'txtIPComprension
        '
        Me.txtIPComprension.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtIPComprension.Location = New System.Drawing.Point(704, 74)
        Me.txtIPComprension.MaskSize = 3
        Me.txtIPComprension.MaskType = IxdeVio.TextValidator.Types.Porcentaje
        Me.txtIPComprension.MaxLength = 3
        Me.txtIPComprension.Name = "txtIPComprension"
        Me.txtIPComprension.Pattern = Nothing
        Me.txtIPComprension.Requerido = True
        Me.txtIPComprension.Size = New System.Drawing.Size(49, 20)
        Me.txtIPComprension.TabIndex = 15
        Me.txtIPComprension.UpperCase = "True"
        '
        'lblIPComprension
        '
        Me.lblIPComprension.AutoSize = True
        Me.lblIPComprension.Location = New System.Drawing.Point(630, 81)
        Me.lblIPComprension.Name = "lblIPComprension"
        Me.lblIPComprension.Size = New System.Drawing.Size(68, 13)
        Me.lblIPComprension.TabIndex = 14
        Me.lblIPComprension.Text = "Comprensión"
        '
        'txtICentroEstudios
        '
        Me.txtICentroEstudios.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtICentroEstudios.Location = New System.Drawing.Point(110, 48)
        Me.txtICentroEstudios.MaskSize = 30
        Me.txtICentroEstudios.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtICentroEstudios.MaxLength = 30
        Me.txtICentroEstudios.Name = "txtICentroEstudios"
        Me.txtICentroEstudios.Pattern = Nothing
        Me.txtICentroEstudios.Requerido = True
        Me.txtICentroEstudios.Size = New System.Drawing.Size(304, 20)
        Me.txtICentroEstudios.TabIndex = 3
        Me.txtICentroEstudios.UpperCase = "True"
        '
        'lblIPorcentaje
        '
        Me.lblIPorcentaje.AutoSize = True
        Me.lblIPorcentaje.Location = New System.Drawing.Point(8, 81)
        Me.lblIPorcentaje.Name = "lblIPorcentaje"
        Me.lblIPorcentaje.Size = New System.Drawing.Size(64, 13)
        Me.lblIPorcentaje.TabIndex = 4
        Me.lblIPorcentaje.Text = "Porcentaje :"
        '
        'lblICentroEstudios
        '
        Me.lblICentroEstudios.AutoSize = True
        Me.lblICentroEstudios.Location = New System.Drawing.Point(8, 50)
        Me.lblICentroEstudios.Name = "lblICentroEstudios"
        Me.lblICentroEstudios.Size = New System.Drawing.Size(97, 13)
        Me.lblICentroEstudios.TabIndex = 2
        Me.lblICentroEstudios.Text = "Centro de Estudio :"
        '
        'lblIIdioma
        '
        Me.lblIIdioma.AutoSize = True
        Me.lblIIdioma.Location = New System.Drawing.Point(8, 24)
        Me.lblIIdioma.Name = "lblIIdioma"
        Me.lblIIdioma.Size = New System.Drawing.Size(44, 13)
        Me.lblIIdioma.TabIndex = 0
        Me.lblIIdioma.Text = "Idioma :"
        '
        'gbDgvIdiomas
        '
        Me.gbDgvIdiomas.Controls.Add(Me.dgvIdiomas)
        Me.gbDgvIdiomas.Location = New System.Drawing.Point(16, 8)
        Me.gbDgvIdiomas.Name = "gbDgvIdiomas"
        Me.gbDgvIdiomas.Size = New System.Drawing.Size(777, 169)
        Me.gbDgvIdiomas.TabIndex = 0
        Me.gbDgvIdiomas.TabStop = False
        '
        'dgvIdiomas
        '
        Me.dgvIdiomas.AllowUserToAddRows = False
        Me.dgvIdiomas.AllowUserToDeleteRows = False
        Me.dgvIdiomas.AllowUserToOrderColumns = True
        Me.dgvIdiomas.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvIdiomas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvIdiomas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIdiomas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn13, Me.siCvePersonalIdiomas, Me.DataGridViewTextBoxColumn14, Me.Column10, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.Column4, Me.Column5})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvIdiomas.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvIdiomas.Location = New System.Drawing.Point(11, 16)
        Me.dgvIdiomas.Name = "dgvIdiomas"
        Me.dgvIdiomas.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvIdiomas.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvIdiomas.Size = New System.Drawing.Size(748, 136)
        Me.dgvIdiomas.TabIndex = 0
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.Frozen = True
        Me.DataGridViewTextBoxColumn13.HeaderText = "AccionRegistro"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn13.Visible = False
        Me.DataGridViewTextBoxColumn13.Width = 5
        '
        'siCvePersonalIdiomas
        '
        Me.siCvePersonalIdiomas.Frozen = True
        Me.siCvePersonalIdiomas.HeaderText = "CvePersonalIdioma"
        Me.siCvePersonalIdiomas.Name = "siCvePersonalIdiomas"
        Me.siCvePersonalIdiomas.ReadOnly = True
        Me.siCvePersonalIdiomas.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.siCvePersonalIdiomas.Visible = False
        Me.siCvePersonalIdiomas.Width = 5
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.Frozen = True
        Me.DataGridViewTextBoxColumn14.HeaderText = "Curp"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Visible = False
        Me.DataGridViewTextBoxColumn14.Width = 50
        '
        'Column10
        '
        Me.Column10.Frozen = True
        Me.Column10.HeaderText = "CveClaveIdioma"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column10.Visible = False
        Me.Column10.Width = 5
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.Frozen = True
        Me.DataGridViewTextBoxColumn16.HeaderText = "Idioma"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Width = 200
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.Frozen = True
        Me.DataGridViewTextBoxColumn17.HeaderText = "Institución"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Width = 480
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.Frozen = True
        Me.DataGridViewTextBoxColumn24.HeaderText = "%Lectura"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn24.Visible = False
        Me.DataGridViewTextBoxColumn24.Width = 5
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.Frozen = True
        Me.DataGridViewTextBoxColumn25.HeaderText = "%Habla"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn25.Visible = False
        Me.DataGridViewTextBoxColumn25.Width = 5
        '
        'Column4
        '
        Me.Column4.Frozen = True
        Me.Column4.HeaderText = "%Escritura"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.Visible = False
        Me.Column4.Width = 5
        '
        'Column5
        '
        Me.Column5.Frozen = True
        Me.Column5.HeaderText = "%Comprensión"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column5.Visible = False
        Me.Column5.Width = 5
        '
        'tbExperienciaProfesional
        '
        Me.tbExperienciaProfesional.BackColor = System.Drawing.Color.White
        Me.tbExperienciaProfesional.Controls.Add(Me.pnBotonesExperienciaProfesional)
        Me.tbExperienciaProfesional.Controls.Add(Me.gbExperienciaProfesional)
        Me.tbExperienciaProfesional.Controls.Add(Me.gbDgvExperienciaProfesional)
        Me.tbExperienciaProfesional.Location = New System.Drawing.Point(4, 23)
        Me.tbExperienciaProfesional.Name = "tbExperienciaProfesional"
        Me.tbExperienciaProfesional.Padding = New System.Windows.Forms.Padding(3)
        Me.tbExperienciaProfesional.Size = New System.Drawing.Size(809, 504)
        Me.tbExperienciaProfesional.TabIndex = 3
        Me.tbExperienciaProfesional.Text = "Experiencia Profesional"
        Me.tbExperienciaProfesional.UseVisualStyleBackColor = True
        '
        'pnBotonesExperienciaProfesional
        '
        Me.pnBotonesExperienciaProfesional.Controls.Add(Me.btnCancelarExperienciaProfesional)
        Me.pnBotonesExperienciaProfesional.Controls.Add(Me.btnAceptarExperienciaProfesional)
        Me.pnBotonesExperienciaProfesional.Controls.Add(Me.btnEliminarExperienciaProfesional)
        Me.pnBotonesExperienciaProfesional.Controls.Add(Me.btnModificarExperienciaProfesional)
        Me.pnBotonesExperienciaProfesional.Controls.Add(Me.btnAgregarExperienciaProfesional)
        Me.pnBotonesExperienciaProfesional.Location = New System.Drawing.Point(306, 457)
        Me.pnBotonesExperienciaProfesional.Name = "pnBotonesExperienciaProfesional"
        Me.pnBotonesExperienciaProfesional.Size = New System.Drawing.Size(487, 35)
        Me.pnBotonesExperienciaProfesional.TabIndex = 2
        '
        'btnCancelarExperienciaProfesional
        '
        Me.btnCancelarExperienciaProfesional.Location = New System.Drawing.Point(400, 6)
        Me.btnCancelarExperienciaProfesional.Name = "btnCancelarExperienciaProfesional"
        Me.btnCancelarExperienciaProfesional.Size = New System.Drawing.Size(72, 24)
        Me.btnCancelarExperienciaProfesional.TabIndex = 4
        Me.btnCancelarExperienciaProfesional.Text = "&Cancelar"
        Me.btnCancelarExperienciaProfesional.UseVisualStyleBackColor = True
        '
        'btnAceptarExperienciaProfesional
        '
        Me.btnAceptarExperienciaProfesional.Location = New System.Drawing.Point(312, 6)
        Me.btnAceptarExperienciaProfesional.Name = "btnAceptarExperienciaProfesional"
        Me.btnAceptarExperienciaProfesional.Size = New System.Drawing.Size(72, 24)
        Me.btnAceptarExperienciaProfesional.TabIndex = 3
        Me.btnAceptarExperienciaProfesional.Text = "&Aceptar"
        Me.btnAceptarExperienciaProfesional.UseVisualStyleBackColor = True
        '
        'btnEliminarExperienciaProfesional
        '
        Me.btnEliminarExperienciaProfesional.Location = New System.Drawing.Point(185, 6)
        Me.btnEliminarExperienciaProfesional.Name = "btnEliminarExperienciaProfesional"
        Me.btnEliminarExperienciaProfesional.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminarExperienciaProfesional.TabIndex = 2
        Me.btnEliminarExperienciaProfesional.Text = "&Eliminar"
        Me.btnEliminarExperienciaProfesional.UseVisualStyleBackColor = True
        '
        'btnModificarExperienciaProfesional
        '
        Me.btnModificarExperienciaProfesional.Location = New System.Drawing.Point(9, 6)
        Me.btnModificarExperienciaProfesional.Name = "btnModificarExperienciaProfesional"
        Me.btnModificarExperienciaProfesional.Size = New System.Drawing.Size(72, 24)
        Me.btnModificarExperienciaProfesional.TabIndex = 0
        Me.btnModificarExperienciaProfesional.Text = "&Modificar"
        Me.btnModificarExperienciaProfesional.UseVisualStyleBackColor = True
        '
        'btnAgregarExperienciaProfesional
        '
        Me.btnAgregarExperienciaProfesional.Location = New System.Drawing.Point(97, 6)
        Me.btnAgregarExperienciaProfesional.Name = "btnAgregarExperienciaProfesional"
        Me.btnAgregarExperienciaProfesional.Size = New System.Drawing.Size(72, 24)
        Me.btnAgregarExperienciaProfesional.TabIndex = 1
        Me.btnAgregarExperienciaProfesional.Text = "&Agregar"
        Me.btnAgregarExperienciaProfesional.UseVisualStyleBackColor = True
        '
        'gbExperienciaProfesional
        '
        Me.gbExperienciaProfesional.Controls.Add(Me.dtEPPeriodoHasta)
        Me.gbExperienciaProfesional.Controls.Add(Me.dtEPPeriodoDesde)
        Me.gbExperienciaProfesional.Controls.Add(Me.lblEPPeriodoHasta)
        Me.gbExperienciaProfesional.Controls.Add(Me.txtEPTelefono)
        Me.gbExperienciaProfesional.Controls.Add(Me.lblEPTelefono)
        Me.gbExperienciaProfesional.Controls.Add(Me.txtEPReferencia)
        Me.gbExperienciaProfesional.Controls.Add(Me.lblEPReferencia)
        Me.gbExperienciaProfesional.Controls.Add(Me.txtEPFunciones)
        Me.gbExperienciaProfesional.Controls.Add(Me.lblEPFunciones)
        Me.gbExperienciaProfesional.Controls.Add(Me.txtEPPuesto)
        Me.gbExperienciaProfesional.Controls.Add(Me.lblEPPuesto)
        Me.gbExperienciaProfesional.Controls.Add(Me.txtEPCompania)
        Me.gbExperienciaProfesional.Controls.Add(Me.lblEPCompania)
        Me.gbExperienciaProfesional.Controls.Add(Me.lblEPPeriodoDesde)
        Me.gbExperienciaProfesional.Location = New System.Drawing.Point(16, 183)
        Me.gbExperienciaProfesional.Name = "gbExperienciaProfesional"
        Me.gbExperienciaProfesional.Size = New System.Drawing.Size(777, 184)
        Me.gbExperienciaProfesional.TabIndex = 1
        Me.gbExperienciaProfesional.TabStop = False
        Me.gbExperienciaProfesional.Text = "Experiencia profesional"
        '
        'dtEPPeriodoHasta
        '
        Me.dtEPPeriodoHasta.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtEPPeriodoHasta.CustomFormat = "hh:mm"
        Me.dtEPPeriodoHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEPPeriodoHasta.Location = New System.Drawing.Point(237, 19)
        Me.dtEPPeriodoHasta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEPPeriodoHasta.Name = "dtEPPeriodoHasta"
        Me.dtEPPeriodoHasta.ShowUpDown = True
        Me.dtEPPeriodoHasta.Size = New System.Drawing.Size(96, 20)
        Me.dtEPPeriodoHasta.TabIndex = 3
        '
        'dtEPPeriodoDesde
        '
        Me.dtEPPeriodoDesde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtEPPeriodoDesde.CustomFormat = "hh:mm"
        Me.dtEPPeriodoDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEPPeriodoDesde.Location = New System.Drawing.Point(110, 20)
        Me.dtEPPeriodoDesde.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEPPeriodoDesde.Name = "dtEPPeriodoDesde"
        Me.dtEPPeriodoDesde.ShowUpDown = True
        Me.dtEPPeriodoDesde.Size = New System.Drawing.Size(96, 20)
        Me.dtEPPeriodoDesde.TabIndex = 1
        '
        'lblEPPeriodoHasta
        '
        Me.lblEPPeriodoHasta.AutoSize = True
        Me.lblEPPeriodoHasta.Location = New System.Drawing.Point(214, 24)
        Me.lblEPPeriodoHasta.Name = "lblEPPeriodoHasta"
        Me.lblEPPeriodoHasta.Size = New System.Drawing.Size(13, 13)
        Me.lblEPPeriodoHasta.TabIndex = 2
        Me.lblEPPeriodoHasta.Text = "a"
        '
        'txtEPTelefono
        '
        Me.txtEPTelefono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEPTelefono.Location = New System.Drawing.Point(110, 150)
        Me.txtEPTelefono.MaskSize = 50
        Me.txtEPTelefono.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEPTelefono.MaxLength = 50
        Me.txtEPTelefono.Name = "txtEPTelefono"
        Me.txtEPTelefono.Pattern = Nothing
        Me.txtEPTelefono.Requerido = True
        Me.txtEPTelefono.Size = New System.Drawing.Size(135, 20)
        Me.txtEPTelefono.TabIndex = 13
        Me.txtEPTelefono.UpperCase = "True"
        '
        'lblEPTelefono
        '
        Me.lblEPTelefono.AutoSize = True
        Me.lblEPTelefono.Location = New System.Drawing.Point(8, 152)
        Me.lblEPTelefono.Name = "lblEPTelefono"
        Me.lblEPTelefono.Size = New System.Drawing.Size(55, 13)
        Me.lblEPTelefono.TabIndex = 12
        Me.lblEPTelefono.Text = "Teléfono :"
        '
        'txtEPReferencia
        '
        Me.txtEPReferencia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEPReferencia.Location = New System.Drawing.Point(110, 124)
        Me.txtEPReferencia.MaskSize = 50
        Me.txtEPReferencia.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEPReferencia.MaxLength = 50
        Me.txtEPReferencia.Name = "txtEPReferencia"
        Me.txtEPReferencia.Pattern = Nothing
        Me.txtEPReferencia.Requerido = True
        Me.txtEPReferencia.Size = New System.Drawing.Size(223, 20)
        Me.txtEPReferencia.TabIndex = 11
        Me.txtEPReferencia.UpperCase = "True"
        '
        'lblEPReferencia
        '
        Me.lblEPReferencia.AutoSize = True
        Me.lblEPReferencia.Location = New System.Drawing.Point(8, 126)
        Me.lblEPReferencia.Name = "lblEPReferencia"
        Me.lblEPReferencia.Size = New System.Drawing.Size(99, 13)
        Me.lblEPReferencia.TabIndex = 10
        Me.lblEPReferencia.Text = "Referencia laboral :"
        '
        'txtEPFunciones
        '
        Me.txtEPFunciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEPFunciones.Location = New System.Drawing.Point(110, 98)
        Me.txtEPFunciones.MaskSize = 50
        Me.txtEPFunciones.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEPFunciones.MaxLength = 50
        Me.txtEPFunciones.Name = "txtEPFunciones"
        Me.txtEPFunciones.Pattern = Nothing
        Me.txtEPFunciones.Requerido = True
        Me.txtEPFunciones.Size = New System.Drawing.Size(503, 20)
        Me.txtEPFunciones.TabIndex = 9
        Me.txtEPFunciones.UpperCase = "True"
        '
        'lblEPFunciones
        '
        Me.lblEPFunciones.AutoSize = True
        Me.lblEPFunciones.Location = New System.Drawing.Point(8, 100)
        Me.lblEPFunciones.Name = "lblEPFunciones"
        Me.lblEPFunciones.Size = New System.Drawing.Size(62, 13)
        Me.lblEPFunciones.TabIndex = 8
        Me.lblEPFunciones.Text = "Funciones :"
        '
        'txtEPPuesto
        '
        Me.txtEPPuesto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEPPuesto.Location = New System.Drawing.Point(110, 72)
        Me.txtEPPuesto.MaskSize = 50
        Me.txtEPPuesto.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEPPuesto.MaxLength = 50
        Me.txtEPPuesto.Name = "txtEPPuesto"
        Me.txtEPPuesto.Pattern = Nothing
        Me.txtEPPuesto.Requerido = True
        Me.txtEPPuesto.Size = New System.Drawing.Size(223, 20)
        Me.txtEPPuesto.TabIndex = 7
        Me.txtEPPuesto.UpperCase = "True"
        '
        'lblEPPuesto
        '
        Me.lblEPPuesto.AutoSize = True
        Me.lblEPPuesto.Location = New System.Drawing.Point(8, 74)
        Me.lblEPPuesto.Name = "lblEPPuesto"
        Me.lblEPPuesto.Size = New System.Drawing.Size(46, 13)
        Me.lblEPPuesto.TabIndex = 6
        Me.lblEPPuesto.Text = "Puesto :"
        '
        'txtEPCompania
        '
        Me.txtEPCompania.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEPCompania.Location = New System.Drawing.Point(110, 46)
        Me.txtEPCompania.MaskSize = 50
        Me.txtEPCompania.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtEPCompania.MaxLength = 50
        Me.txtEPCompania.Name = "txtEPCompania"
        Me.txtEPCompania.Pattern = Nothing
        Me.txtEPCompania.Requerido = True
        Me.txtEPCompania.Size = New System.Drawing.Size(223, 20)
        Me.txtEPCompania.TabIndex = 5
        Me.txtEPCompania.UpperCase = "True"
        '
        'lblEPCompania
        '
        Me.lblEPCompania.AutoSize = True
        Me.lblEPCompania.Location = New System.Drawing.Point(8, 48)
        Me.lblEPCompania.Name = "lblEPCompania"
        Me.lblEPCompania.Size = New System.Drawing.Size(62, 13)
        Me.lblEPCompania.TabIndex = 4
        Me.lblEPCompania.Text = "Compañía :"
        '
        'lblEPPeriodoDesde
        '
        Me.lblEPPeriodoDesde.AutoSize = True
        Me.lblEPPeriodoDesde.Location = New System.Drawing.Point(8, 24)
        Me.lblEPPeriodoDesde.Name = "lblEPPeriodoDesde"
        Me.lblEPPeriodoDesde.Size = New System.Drawing.Size(49, 13)
        Me.lblEPPeriodoDesde.TabIndex = 0
        Me.lblEPPeriodoDesde.Text = "Periodo :"
        '
        'gbDgvExperienciaProfesional
        '
        Me.gbDgvExperienciaProfesional.Controls.Add(Me.dgvExperienciaProfesional)
        Me.gbDgvExperienciaProfesional.Location = New System.Drawing.Point(16, 8)
        Me.gbDgvExperienciaProfesional.Name = "gbDgvExperienciaProfesional"
        Me.gbDgvExperienciaProfesional.Size = New System.Drawing.Size(777, 169)
        Me.gbDgvExperienciaProfesional.TabIndex = 0
        Me.gbDgvExperienciaProfesional.TabStop = False
        '
        'dgvExperienciaProfesional
        '
        Me.dgvExperienciaProfesional.AllowUserToAddRows = False
        Me.dgvExperienciaProfesional.AllowUserToDeleteRows = False
        Me.dgvExperienciaProfesional.AllowUserToOrderColumns = True
        Me.dgvExperienciaProfesional.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvExperienciaProfesional.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvExperienciaProfesional.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExperienciaProfesional.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.Column6, Me.DataGridViewTextBoxColumn10, Me.Column14, Me.DataGridViewTextBoxColumn12, Me.Column8, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.Column1, Me.Column2, Me.Column3})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvExperienciaProfesional.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvExperienciaProfesional.Location = New System.Drawing.Point(11, 16)
        Me.dgvExperienciaProfesional.Name = "dgvExperienciaProfesional"
        Me.dgvExperienciaProfesional.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvExperienciaProfesional.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvExperienciaProfesional.Size = New System.Drawing.Size(748, 136)
        Me.dgvExperienciaProfesional.TabIndex = 0
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.Frozen = True
        Me.DataGridViewTextBoxColumn9.HeaderText = "AccionRegistro"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 5
        '
        'Column6
        '
        Me.Column6.Frozen = True
        Me.Column6.HeaderText = "CveDatoExpProf"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column6.Visible = False
        Me.Column6.Width = 5
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Curp"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Visible = False
        '
        'Column14
        '
        Me.Column14.HeaderText = "Periodo"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        Me.Column14.Width = 150
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Desde"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn12.Visible = False
        Me.DataGridViewTextBoxColumn12.Width = 5
        '
        'Column8
        '
        Me.Column8.HeaderText = "Hasta"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column8.Visible = False
        Me.Column8.Width = 5
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.HeaderText = "Lugar"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Width = 530
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.HeaderText = "Puesto"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn23.Visible = False
        Me.DataGridViewTextBoxColumn23.Width = 5
        '
        'Column1
        '
        Me.Column1.HeaderText = "Funciones"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.Visible = False
        Me.Column1.Width = 5
        '
        'Column2
        '
        Me.Column2.HeaderText = "Referencia"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.Visible = False
        Me.Column2.Width = 5
        '
        'Column3
        '
        Me.Column3.HeaderText = "Teléfono"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.Visible = False
        Me.Column3.Width = 5
        '
        'tbDatosComplementarios
        '
        Me.tbDatosComplementarios.BackColor = System.Drawing.Color.White
        Me.tbDatosComplementarios.Controls.Add(Me.pnBotonesDatosComplementarios)
        Me.tbDatosComplementarios.Controls.Add(Me.gbDatosComplementarios)
        Me.tbDatosComplementarios.Controls.Add(Me.gbDgvDatosComplementarios)
        Me.tbDatosComplementarios.Location = New System.Drawing.Point(4, 23)
        Me.tbDatosComplementarios.Name = "tbDatosComplementarios"
        Me.tbDatosComplementarios.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDatosComplementarios.Size = New System.Drawing.Size(809, 504)
        Me.tbDatosComplementarios.TabIndex = 2
        Me.tbDatosComplementarios.Text = "Datos Complementarios"
        Me.tbDatosComplementarios.UseVisualStyleBackColor = True
        '
        'pnBotonesDatosComplementarios
        '
        Me.pnBotonesDatosComplementarios.Controls.Add(Me.btnCancelarDatosComplementarios)
        Me.pnBotonesDatosComplementarios.Controls.Add(Me.btnAceptarDatosComplementarios)
        Me.pnBotonesDatosComplementarios.Controls.Add(Me.btnEliminarDatosComplementarios)
        Me.pnBotonesDatosComplementarios.Controls.Add(Me.btnModificarDatosComplementarios)
        Me.pnBotonesDatosComplementarios.Controls.Add(Me.btnAgregarDatosComplementarios)
        Me.pnBotonesDatosComplementarios.Location = New System.Drawing.Point(306, 457)
        Me.pnBotonesDatosComplementarios.Name = "pnBotonesDatosComplementarios"
        Me.pnBotonesDatosComplementarios.Size = New System.Drawing.Size(487, 35)
        Me.pnBotonesDatosComplementarios.TabIndex = 2
        '
        'btnCancelarDatosComplementarios
        '
        Me.btnCancelarDatosComplementarios.Location = New System.Drawing.Point(400, 6)
        Me.btnCancelarDatosComplementarios.Name = "btnCancelarDatosComplementarios"
        Me.btnCancelarDatosComplementarios.Size = New System.Drawing.Size(72, 24)
        Me.btnCancelarDatosComplementarios.TabIndex = 4
        Me.btnCancelarDatosComplementarios.Text = "&Cancelar"
        Me.btnCancelarDatosComplementarios.UseVisualStyleBackColor = True
        '
        'btnAceptarDatosComplementarios
        '
        Me.btnAceptarDatosComplementarios.Location = New System.Drawing.Point(312, 6)
        Me.btnAceptarDatosComplementarios.Name = "btnAceptarDatosComplementarios"
        Me.btnAceptarDatosComplementarios.Size = New System.Drawing.Size(72, 24)
        Me.btnAceptarDatosComplementarios.TabIndex = 3
        Me.btnAceptarDatosComplementarios.Text = "&Aceptar"
        Me.btnAceptarDatosComplementarios.UseVisualStyleBackColor = True
        '
        'btnEliminarDatosComplementarios
        '
        Me.btnEliminarDatosComplementarios.Location = New System.Drawing.Point(185, 6)
        Me.btnEliminarDatosComplementarios.Name = "btnEliminarDatosComplementarios"
        Me.btnEliminarDatosComplementarios.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminarDatosComplementarios.TabIndex = 2
        Me.btnEliminarDatosComplementarios.Text = "&Eliminar"
        Me.btnEliminarDatosComplementarios.UseVisualStyleBackColor = True
        '
        'btnModificarDatosComplementarios
        '
        Me.btnModificarDatosComplementarios.Location = New System.Drawing.Point(9, 6)
        Me.btnModificarDatosComplementarios.Name = "btnModificarDatosComplementarios"
        Me.btnModificarDatosComplementarios.Size = New System.Drawing.Size(72, 24)
        Me.btnModificarDatosComplementarios.TabIndex = 0
        Me.btnModificarDatosComplementarios.Text = "&Modificar"
        Me.btnModificarDatosComplementarios.UseVisualStyleBackColor = True
        '
        'btnAgregarDatosComplementarios
        '
        Me.btnAgregarDatosComplementarios.Location = New System.Drawing.Point(97, 6)
        Me.btnAgregarDatosComplementarios.Name = "btnAgregarDatosComplementarios"
        Me.btnAgregarDatosComplementarios.Size = New System.Drawing.Size(72, 24)
        Me.btnAgregarDatosComplementarios.TabIndex = 1
        Me.btnAgregarDatosComplementarios.Text = "&Agregar"
        Me.btnAgregarDatosComplementarios.UseVisualStyleBackColor = True
        '
        'gbDatosComplementarios
        '
        Me.gbDatosComplementarios.Controls.Add(Me.dtDCPeriodoHasta)
        Me.gbDatosComplementarios.Controls.Add(Me.dtDCPeriodoDesde)
        Me.gbDatosComplementarios.Controls.Add(Me.lblDCPeriodoHasta)
        Me.gbDatosComplementarios.Controls.Add(Me.cbDCDocumento)
        Me.gbDatosComplementarios.Controls.Add(Me.lblDCDocumento)
        Me.gbDatosComplementarios.Controls.Add(Me.txtDCLugar)
        Me.gbDatosComplementarios.Controls.Add(Me.lblDCLugar)
        Me.gbDatosComplementarios.Controls.Add(Me.txtDCCurso)
        Me.gbDatosComplementarios.Controls.Add(Me.lblDCCurso)
        Me.gbDatosComplementarios.Controls.Add(Me.txtDCHoras)
        Me.gbDatosComplementarios.Controls.Add(Me.lblDCHoras)
        Me.gbDatosComplementarios.Controls.Add(Me.lblDCPeriodoDesde)
        Me.gbDatosComplementarios.Location = New System.Drawing.Point(16, 183)
        Me.gbDatosComplementarios.Name = "gbDatosComplementarios"
        Me.gbDatosComplementarios.Size = New System.Drawing.Size(777, 159)
        Me.gbDatosComplementarios.TabIndex = 1
        Me.gbDatosComplementarios.TabStop = False
        Me.gbDatosComplementarios.Text = "Datos Complementarios"
        '
        'dtDCPeriodoHasta
        '
        Me.dtDCPeriodoHasta.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtDCPeriodoHasta.CustomFormat = "hh:mm"
        Me.dtDCPeriodoHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDCPeriodoHasta.Location = New System.Drawing.Point(237, 19)
        Me.dtDCPeriodoHasta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtDCPeriodoHasta.Name = "dtDCPeriodoHasta"
        Me.dtDCPeriodoHasta.ShowUpDown = True
        Me.dtDCPeriodoHasta.Size = New System.Drawing.Size(96, 20)
        Me.dtDCPeriodoHasta.TabIndex = 3
        '
        'dtDCPeriodoDesde
        '
        Me.dtDCPeriodoDesde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtDCPeriodoDesde.CustomFormat = "hh:mm"
        Me.dtDCPeriodoDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDCPeriodoDesde.Location = New System.Drawing.Point(110, 20)
        Me.dtDCPeriodoDesde.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtDCPeriodoDesde.Name = "dtDCPeriodoDesde"
        Me.dtDCPeriodoDesde.ShowUpDown = True
        Me.dtDCPeriodoDesde.Size = New System.Drawing.Size(96, 20)
        Me.dtDCPeriodoDesde.TabIndex = 1
        '
        'lblDCPeriodoHasta
        '
        Me.lblDCPeriodoHasta.AutoSize = True
        Me.lblDCPeriodoHasta.Location = New System.Drawing.Point(214, 24)
        Me.lblDCPeriodoHasta.Name = "lblDCPeriodoHasta"
        Me.lblDCPeriodoHasta.Size = New System.Drawing.Size(13, 13)
        Me.lblDCPeriodoHasta.TabIndex = 2
        Me.lblDCPeriodoHasta.Text = "a"
        '
        'cbDCDocumento
        '
        Me.cbDCDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDCDocumento.FormattingEnabled = True
        Me.cbDCDocumento.Location = New System.Drawing.Point(111, 124)
        Me.cbDCDocumento.Name = "cbDCDocumento"
        Me.cbDCDocumento.Size = New System.Drawing.Size(200, 21)
        Me.cbDCDocumento.TabIndex = 11
        '
        'lblDCDocumento
        '
        Me.lblDCDocumento.AutoSize = True
        Me.lblDCDocumento.Location = New System.Drawing.Point(7, 124)
        Me.lblDCDocumento.Name = "lblDCDocumento"
        Me.lblDCDocumento.Size = New System.Drawing.Size(68, 13)
        Me.lblDCDocumento.TabIndex = 10
        Me.lblDCDocumento.Text = "Documento :"
        '
        'txtDCLugar
        '
        Me.txtDCLugar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDCLugar.Location = New System.Drawing.Point(110, 72)
        Me.txtDCLugar.MaskSize = 50
        Me.txtDCLugar.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtDCLugar.MaxLength = 50
        Me.txtDCLugar.Name = "txtDCLugar"
        Me.txtDCLugar.Pattern = Nothing
        Me.txtDCLugar.Requerido = True
        Me.txtDCLugar.Size = New System.Drawing.Size(402, 20)
        Me.txtDCLugar.TabIndex = 7
        Me.txtDCLugar.UpperCase = "True"
        '
        'lblDCLugar
        '
        Me.lblDCLugar.AutoSize = True
        Me.lblDCLugar.Location = New System.Drawing.Point(8, 74)
        Me.lblDCLugar.Name = "lblDCLugar"
        Me.lblDCLugar.Size = New System.Drawing.Size(40, 13)
        Me.lblDCLugar.TabIndex = 6
        Me.lblDCLugar.Text = "Lugar :"
        '
        'txtDCCurso
        '
        Me.txtDCCurso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDCCurso.Location = New System.Drawing.Point(110, 46)
        Me.txtDCCurso.MaskSize = 50
        Me.txtDCCurso.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtDCCurso.MaxLength = 50
        Me.txtDCCurso.Name = "txtDCCurso"
        Me.txtDCCurso.Pattern = Nothing
        Me.txtDCCurso.Requerido = True
        Me.txtDCCurso.Size = New System.Drawing.Size(402, 20)
        Me.txtDCCurso.TabIndex = 5
        Me.txtDCCurso.UpperCase = "True"
        '
        'lblDCCurso
        '
        Me.lblDCCurso.AutoSize = True
        Me.lblDCCurso.Location = New System.Drawing.Point(8, 48)
        Me.lblDCCurso.Name = "lblDCCurso"
        Me.lblDCCurso.Size = New System.Drawing.Size(97, 13)
        Me.lblDCCurso.TabIndex = 4
        Me.lblDCCurso.Text = "Curso / Seminario :"
        '
        'txtDCHoras
        '
        Me.txtDCHoras.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDCHoras.Location = New System.Drawing.Point(110, 98)
        Me.txtDCHoras.MaskSize = 3
        Me.txtDCHoras.MaskType = IxdeVio.TextValidator.Types.Numero
        Me.txtDCHoras.MaxLength = 3
        Me.txtDCHoras.Name = "txtDCHoras"
        Me.txtDCHoras.Pattern = Nothing
        Me.txtDCHoras.Requerido = True
        Me.txtDCHoras.Size = New System.Drawing.Size(56, 20)
        Me.txtDCHoras.TabIndex = 9
        Me.txtDCHoras.UpperCase = "True"
        '
        'lblDCHoras
        '
        Me.lblDCHoras.AutoSize = True
        Me.lblDCHoras.Location = New System.Drawing.Point(8, 100)
        Me.lblDCHoras.Name = "lblDCHoras"
        Me.lblDCHoras.Size = New System.Drawing.Size(41, 13)
        Me.lblDCHoras.TabIndex = 8
        Me.lblDCHoras.Text = "Horas :"
        '
        'lblDCPeriodoDesde
        '
        Me.lblDCPeriodoDesde.AutoSize = True
        Me.lblDCPeriodoDesde.Location = New System.Drawing.Point(8, 24)
        Me.lblDCPeriodoDesde.Name = "lblDCPeriodoDesde"
        Me.lblDCPeriodoDesde.Size = New System.Drawing.Size(49, 13)
        Me.lblDCPeriodoDesde.TabIndex = 0
        Me.lblDCPeriodoDesde.Text = "Periodo :"
        '
        'gbDgvDatosComplementarios
        '
        Me.gbDgvDatosComplementarios.Controls.Add(Me.dgvDatosComplementarios)
        Me.gbDgvDatosComplementarios.Location = New System.Drawing.Point(16, 8)
        Me.gbDgvDatosComplementarios.Name = "gbDgvDatosComplementarios"
        Me.gbDgvDatosComplementarios.Size = New System.Drawing.Size(777, 169)
        Me.gbDgvDatosComplementarios.TabIndex = 0
        Me.gbDgvDatosComplementarios.TabStop = False
        '
        'dgvDatosComplementarios
        '
        Me.dgvDatosComplementarios.AllowUserToAddRows = False
        Me.dgvDatosComplementarios.AllowUserToDeleteRows = False
        Me.dgvDatosComplementarios.AllowUserToOrderColumns = True
        Me.dgvDatosComplementarios.AllowUserToResizeRows = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDatosComplementarios.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvDatosComplementarios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDatosComplementarios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.Column13, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn20, Me.Column9, Me.DataGridViewTextBoxColumn21})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDatosComplementarios.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvDatosComplementarios.Location = New System.Drawing.Point(11, 16)
        Me.dgvDatosComplementarios.Name = "dgvDatosComplementarios"
        Me.dgvDatosComplementarios.ReadOnly = True
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDatosComplementarios.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvDatosComplementarios.Size = New System.Drawing.Size(748, 136)
        Me.dgvDatosComplementarios.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "AccionRegistro"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 5
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "CveDatoComplementario"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 5
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.Frozen = True
        Me.DataGridViewTextBoxColumn3.HeaderText = "Curp"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        '
        'Column13
        '
        Me.Column13.Frozen = True
        Me.Column13.HeaderText = "Periodo"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.Width = 150
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.Frozen = True
        Me.DataGridViewTextBoxColumn6.HeaderText = "Desde"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn6.Width = 5
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.Frozen = True
        Me.DataGridViewTextBoxColumn7.HeaderText = "Hasta"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 5
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.Frozen = True
        Me.DataGridViewTextBoxColumn8.HeaderText = "Curso / Seminario"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 270
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.Frozen = True
        Me.DataGridViewTextBoxColumn20.HeaderText = "Institución"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Width = 260
        '
        'Column9
        '
        Me.Column9.HeaderText = "Horas"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column9.Visible = False
        Me.Column9.Width = 5
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.Frozen = True
        Me.DataGridViewTextBoxColumn21.HeaderText = "Documento"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn21.Visible = False
        Me.DataGridViewTextBoxColumn21.Width = 5
        '
        'tbDatosAcademicos
        '
        Me.tbDatosAcademicos.BackColor = System.Drawing.Color.White
        Me.tbDatosAcademicos.Controls.Add(Me.pnBotonesDatosAcademicos)
        Me.tbDatosAcademicos.Controls.Add(Me.gbDatosAcademicos)
        Me.tbDatosAcademicos.Controls.Add(Me.gbDgvDatosAcademicos)
        Me.tbDatosAcademicos.Location = New System.Drawing.Point(4, 23)
        Me.tbDatosAcademicos.Name = "tbDatosAcademicos"
        Me.tbDatosAcademicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDatosAcademicos.Size = New System.Drawing.Size(809, 504)
        Me.tbDatosAcademicos.TabIndex = 1
        Me.tbDatosAcademicos.Text = "Datos Académicos"
        Me.tbDatosAcademicos.UseVisualStyleBackColor = True
        '
        'pnBotonesDatosAcademicos
        '
        Me.pnBotonesDatosAcademicos.Controls.Add(Me.btnCancelarDatosAcademicos)
        Me.pnBotonesDatosAcademicos.Controls.Add(Me.btnAceptarDatosAcademicos)
        Me.pnBotonesDatosAcademicos.Controls.Add(Me.btnEliminarDatosAcademicos)
        Me.pnBotonesDatosAcademicos.Controls.Add(Me.btnModificarDatosAcademicos)
        Me.pnBotonesDatosAcademicos.Controls.Add(Me.btnAgregarDatosAcademicos)
        Me.pnBotonesDatosAcademicos.Location = New System.Drawing.Point(306, 457)
        Me.pnBotonesDatosAcademicos.Name = "pnBotonesDatosAcademicos"
        Me.pnBotonesDatosAcademicos.Size = New System.Drawing.Size(487, 35)
        Me.pnBotonesDatosAcademicos.TabIndex = 2
        '
        'btnCancelarDatosAcademicos
        '
        Me.btnCancelarDatosAcademicos.Location = New System.Drawing.Point(400, 6)
        Me.btnCancelarDatosAcademicos.Name = "btnCancelarDatosAcademicos"
        Me.btnCancelarDatosAcademicos.Size = New System.Drawing.Size(72, 24)
        Me.btnCancelarDatosAcademicos.TabIndex = 4
        Me.btnCancelarDatosAcademicos.Text = "&Cancelar"
        Me.btnCancelarDatosAcademicos.UseVisualStyleBackColor = True
        '
        'btnAceptarDatosAcademicos
        '
        Me.btnAceptarDatosAcademicos.Location = New System.Drawing.Point(312, 6)
        Me.btnAceptarDatosAcademicos.Name = "btnAceptarDatosAcademicos"
        Me.btnAceptarDatosAcademicos.Size = New System.Drawing.Size(72, 24)
        Me.btnAceptarDatosAcademicos.TabIndex = 3
        Me.btnAceptarDatosAcademicos.Text = "&Aceptar"
        Me.btnAceptarDatosAcademicos.UseVisualStyleBackColor = True
        '
        'btnEliminarDatosAcademicos
        '
        Me.btnEliminarDatosAcademicos.Location = New System.Drawing.Point(185, 6)
        Me.btnEliminarDatosAcademicos.Name = "btnEliminarDatosAcademicos"
        Me.btnEliminarDatosAcademicos.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminarDatosAcademicos.TabIndex = 2
        Me.btnEliminarDatosAcademicos.Text = "&Eliminar"
        Me.btnEliminarDatosAcademicos.UseVisualStyleBackColor = True
        '
        'btnModificarDatosAcademicos
        '
        Me.btnModificarDatosAcademicos.Location = New System.Drawing.Point(9, 6)
        Me.btnModificarDatosAcademicos.Name = "btnModificarDatosAcademicos"
        Me.btnModificarDatosAcademicos.Size = New System.Drawing.Size(72, 24)
        Me.btnModificarDatosAcademicos.TabIndex = 0
        Me.btnModificarDatosAcademicos.Text = "&Modificar"
        Me.btnModificarDatosAcademicos.UseVisualStyleBackColor = True
        '
        'btnAgregarDatosAcademicos
        '
        Me.btnAgregarDatosAcademicos.Location = New System.Drawing.Point(97, 6)
        Me.btnAgregarDatosAcademicos.Name = "btnAgregarDatosAcademicos"
        Me.btnAgregarDatosAcademicos.Size = New System.Drawing.Size(72, 24)
        Me.btnAgregarDatosAcademicos.TabIndex = 1
        Me.btnAgregarDatosAcademicos.Text = "&Agregar"
        Me.btnAgregarDatosAcademicos.UseVisualStyleBackColor = True
        '
        'gbDatosAcademicos
        '
        Me.gbDatosAcademicos.Controls.Add(Me.dtDAPeriodoHasta)
        Me.gbDatosAcademicos.Controls.Add(Me.dtDAPeriodoDesde)
        Me.gbDatosAcademicos.Controls.Add(Me.cbDADocumento)
        Me.gbDatosAcademicos.Controls.Add(Me.lblDADocumento)
        Me.gbDatosAcademicos.Controls.Add(Me.txtDAInstitucion)
        Me.gbDatosAcademicos.Controls.Add(Me.lblDAInstitucion)
        Me.gbDatosAcademicos.Controls.Add(Me.txtDACarrera)
        Me.gbDatosAcademicos.Controls.Add(Me.lblDACarrera)
        Me.gbDatosAcademicos.Controls.Add(Me.lblDAPeriodoHasta)
        Me.gbDatosAcademicos.Controls.Add(Me.lblDAPeriodoDesde)
        Me.gbDatosAcademicos.Location = New System.Drawing.Point(16, 183)
        Me.gbDatosAcademicos.Name = "gbDatosAcademicos"
        Me.gbDatosAcademicos.Size = New System.Drawing.Size(777, 137)
        Me.gbDatosAcademicos.TabIndex = 1
        Me.gbDatosAcademicos.TabStop = False
        Me.gbDatosAcademicos.Text = "Datos Académicos"
        '
        'dtDAPeriodoHasta
        '
        Me.dtDAPeriodoHasta.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtDAPeriodoHasta.CustomFormat = "hh:mm"
        Me.dtDAPeriodoHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDAPeriodoHasta.Location = New System.Drawing.Point(237, 19)
        Me.dtDAPeriodoHasta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtDAPeriodoHasta.Name = "dtDAPeriodoHasta"
        Me.dtDAPeriodoHasta.ShowUpDown = True
        Me.dtDAPeriodoHasta.Size = New System.Drawing.Size(96, 20)
        Me.dtDAPeriodoHasta.TabIndex = 3
        '
        'dtDAPeriodoDesde
        '
        Me.dtDAPeriodoDesde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtDAPeriodoDesde.CustomFormat = "hh:mm"
        Me.dtDAPeriodoDesde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDAPeriodoDesde.Location = New System.Drawing.Point(110, 20)
        Me.dtDAPeriodoDesde.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtDAPeriodoDesde.Name = "dtDAPeriodoDesde"
        Me.dtDAPeriodoDesde.ShowUpDown = True
        Me.dtDAPeriodoDesde.Size = New System.Drawing.Size(96, 20)
        Me.dtDAPeriodoDesde.TabIndex = 1
        '
        'cbDADocumento
        '
        Me.cbDADocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDADocumento.FormattingEnabled = True
        Me.cbDADocumento.Location = New System.Drawing.Point(111, 98)
        Me.cbDADocumento.Name = "cbDADocumento"
        Me.cbDADocumento.Size = New System.Drawing.Size(200, 21)
        Me.cbDADocumento.TabIndex = 9
        '
        'lblDADocumento
        '
        Me.lblDADocumento.AutoSize = True
        Me.lblDADocumento.Location = New System.Drawing.Point(7, 98)
        Me.lblDADocumento.Name = "lblDADocumento"
        Me.lblDADocumento.Size = New System.Drawing.Size(68, 13)
        Me.lblDADocumento.TabIndex = 8
        Me.lblDADocumento.Text = "Documento :"
        '
        'txtDAInstitucion
        '
        Me.txtDAInstitucion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDAInstitucion.Location = New System.Drawing.Point(110, 72)
        Me.txtDAInstitucion.MaskSize = 60
        Me.txtDAInstitucion.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtDAInstitucion.MaxLength = 60
        Me.txtDAInstitucion.Name = "txtDAInstitucion"
        Me.txtDAInstitucion.Pattern = Nothing
        Me.txtDAInstitucion.Requerido = True
        Me.txtDAInstitucion.Size = New System.Drawing.Size(402, 20)
        Me.txtDAInstitucion.TabIndex = 7
        Me.txtDAInstitucion.UpperCase = "True"
        '
        'lblDAInstitucion
        '
        Me.lblDAInstitucion.AutoSize = True
        Me.lblDAInstitucion.Location = New System.Drawing.Point(8, 74)
        Me.lblDAInstitucion.Name = "lblDAInstitucion"
        Me.lblDAInstitucion.Size = New System.Drawing.Size(61, 13)
        Me.lblDAInstitucion.TabIndex = 6
        Me.lblDAInstitucion.Text = "Institución :"
        '
        'txtDACarrera
        '
        Me.txtDACarrera.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDACarrera.Location = New System.Drawing.Point(110, 46)
        Me.txtDACarrera.MaskSize = 30
        Me.txtDACarrera.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtDACarrera.MaxLength = 30
        Me.txtDACarrera.Name = "txtDACarrera"
        Me.txtDACarrera.Pattern = Nothing
        Me.txtDACarrera.Requerido = True
        Me.txtDACarrera.Size = New System.Drawing.Size(402, 20)
        Me.txtDACarrera.TabIndex = 5
        Me.txtDACarrera.UpperCase = "True"
        '
        'lblDACarrera
        '
        Me.lblDACarrera.AutoSize = True
        Me.lblDACarrera.Location = New System.Drawing.Point(8, 48)
        Me.lblDACarrera.Name = "lblDACarrera"
        Me.lblDACarrera.Size = New System.Drawing.Size(47, 13)
        Me.lblDACarrera.TabIndex = 4
        Me.lblDACarrera.Text = "Carrera :"
        '
        'lblDAPeriodoHasta
        '
        Me.lblDAPeriodoHasta.AutoSize = True
        Me.lblDAPeriodoHasta.Location = New System.Drawing.Point(214, 24)
        Me.lblDAPeriodoHasta.Name = "lblDAPeriodoHasta"
        Me.lblDAPeriodoHasta.Size = New System.Drawing.Size(13, 13)
        Me.lblDAPeriodoHasta.TabIndex = 2
        Me.lblDAPeriodoHasta.Text = "a"
        '
        'lblDAPeriodoDesde
        '
        Me.lblDAPeriodoDesde.AutoSize = True
        Me.lblDAPeriodoDesde.Location = New System.Drawing.Point(8, 24)
        Me.lblDAPeriodoDesde.Name = "lblDAPeriodoDesde"
        Me.lblDAPeriodoDesde.Size = New System.Drawing.Size(49, 13)
        Me.lblDAPeriodoDesde.TabIndex = 0
        Me.lblDAPeriodoDesde.Text = "Periodo :"
        '
        'gbDgvDatosAcademicos
        '
        Me.gbDgvDatosAcademicos.Controls.Add(Me.dgvDatosAcademicos)
        Me.gbDgvDatosAcademicos.Location = New System.Drawing.Point(16, 8)
        Me.gbDgvDatosAcademicos.Name = "gbDgvDatosAcademicos"
        Me.gbDgvDatosAcademicos.Size = New System.Drawing.Size(777, 169)
        Me.gbDgvDatosAcademicos.TabIndex = 0
        Me.gbDgvDatosAcademicos.TabStop = False
        '
        'dgvDatosAcademicos
        '
        Me.dgvDatosAcademicos.AllowUserToAddRows = False
        Me.dgvDatosAcademicos.AllowUserToDeleteRows = False
        Me.dgvDatosAcademicos.AllowUserToOrderColumns = True
        Me.dgvDatosAcademicos.AllowUserToResizeRows = False
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDatosAcademicos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.dgvDatosAcademicos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDatosAcademicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column11, Me.siCveDatoAcademico, Me.DataGridViewTextBoxColumn18, Me.Column12, Me.dDesde, Me.dHasta, Me.sCarrera, Me.sInstitucion, Me.siCveDocumento})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDatosAcademicos.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgvDatosAcademicos.Location = New System.Drawing.Point(11, 16)
        Me.dgvDatosAcademicos.Name = "dgvDatosAcademicos"
        Me.dgvDatosAcademicos.ReadOnly = True
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDatosAcademicos.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvDatosAcademicos.Size = New System.Drawing.Size(745, 136)
        Me.dgvDatosAcademicos.TabIndex = 0
        '
        'Column11
        '
        Me.Column11.Frozen = True
        Me.Column11.HeaderText = "AccionRegistro"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Visible = False
        Me.Column11.Width = 5
        '
        'siCveDatoAcademico
        '
        Me.siCveDatoAcademico.Frozen = True
        Me.siCveDatoAcademico.HeaderText = "CveDatoAcademico"
        Me.siCveDatoAcademico.Name = "siCveDatoAcademico"
        Me.siCveDatoAcademico.ReadOnly = True
        Me.siCveDatoAcademico.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.siCveDatoAcademico.Visible = False
        Me.siCveDatoAcademico.Width = 5
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.Frozen = True
        Me.DataGridViewTextBoxColumn18.HeaderText = "Curp"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Visible = False
        '
        'Column12
        '
        Me.Column12.Frozen = True
        Me.Column12.HeaderText = "Periodo"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Width = 150
        '
        'dDesde
        '
        Me.dDesde.Frozen = True
        Me.dDesde.HeaderText = "Desde"
        Me.dDesde.Name = "dDesde"
        Me.dDesde.ReadOnly = True
        Me.dDesde.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dDesde.Visible = False
        Me.dDesde.Width = 5
        '
        'dHasta
        '
        Me.dHasta.Frozen = True
        Me.dHasta.HeaderText = "Hasta"
        Me.dHasta.Name = "dHasta"
        Me.dHasta.ReadOnly = True
        Me.dHasta.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dHasta.Visible = False
        Me.dHasta.Width = 5
        '
        'sCarrera
        '
        Me.sCarrera.Frozen = True
        Me.sCarrera.HeaderText = "Carrera"
        Me.sCarrera.Name = "sCarrera"
        Me.sCarrera.ReadOnly = True
        Me.sCarrera.Width = 270
        '
        'sInstitucion
        '
        Me.sInstitucion.Frozen = True
        Me.sInstitucion.HeaderText = "Institución"
        Me.sInstitucion.Name = "sInstitucion"
        Me.sInstitucion.ReadOnly = True
        Me.sInstitucion.Width = 260
        '
        'siCveDocumento
        '
        Me.siCveDocumento.Frozen = True
        Me.siCveDocumento.HeaderText = "Documento"
        Me.siCveDocumento.Name = "siCveDocumento"
        Me.siCveDocumento.ReadOnly = True
        Me.siCveDocumento.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.siCveDocumento.Visible = False
        Me.siCveDocumento.Width = 5
        '
        'tbDatosGenerales
        '
        Me.tbDatosGenerales.BackColor = System.Drawing.Color.White
        Me.tbDatosGenerales.Controls.Add(Me.gbOtrosDatos)
        Me.tbDatosGenerales.Controls.Add(Me.gbPDatosPersonales)
        Me.tbDatosGenerales.Controls.Add(Me.gbPDomicilio)
        Me.tbDatosGenerales.Controls.Add(Me.gbDgvPersonal)
        Me.tbDatosGenerales.Location = New System.Drawing.Point(4, 23)
        Me.tbDatosGenerales.Name = "tbDatosGenerales"
        Me.tbDatosGenerales.Size = New System.Drawing.Size(809, 504)
        Me.tbDatosGenerales.TabIndex = 0
        Me.tbDatosGenerales.Text = "Datos Generales"
        Me.tbDatosGenerales.UseVisualStyleBackColor = True
        '
        'gbOtrosDatos
        '
        Me.gbOtrosDatos.Controls.Add(Me.cbPSala)
        Me.gbOtrosDatos.Controls.Add(Me.lblPSala)
        Me.gbOtrosDatos.Controls.Add(Me.cbPCategoria)
        Me.gbOtrosDatos.Controls.Add(Me.lblCategoria)
        Me.gbOtrosDatos.Controls.Add(Me.txtPObservaciones)
        Me.gbOtrosDatos.Controls.Add(Me.Label45)
        Me.gbOtrosDatos.Controls.Add(Me.cbPTurno)
        Me.gbOtrosDatos.Controls.Add(Me.lblPTurno)
        Me.gbOtrosDatos.Controls.Add(Me.cbPEstadoContrato)
        Me.gbOtrosDatos.Controls.Add(Me.lblPEstado)
        Me.gbOtrosDatos.Location = New System.Drawing.Point(16, 382)
        Me.gbOtrosDatos.Name = "gbOtrosDatos"
        Me.gbOtrosDatos.Size = New System.Drawing.Size(777, 112)
        Me.gbOtrosDatos.TabIndex = 3
        Me.gbOtrosDatos.TabStop = False
        Me.gbOtrosDatos.Text = "Otros Datos de Interés"
        '
        'cbPSala
        '
        Me.cbPSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPSala.FormattingEnabled = True
        Me.cbPSala.Location = New System.Drawing.Point(509, 23)
        Me.cbPSala.Name = "cbPSala"
        Me.cbPSala.Size = New System.Drawing.Size(190, 21)
        Me.cbPSala.TabIndex = 3
        '
        'lblPSala
        '
        Me.lblPSala.AutoSize = True
        Me.lblPSala.Location = New System.Drawing.Point(439, 26)
        Me.lblPSala.Name = "lblPSala"
        Me.lblPSala.Size = New System.Drawing.Size(34, 13)
        Me.lblPSala.TabIndex = 2
        Me.lblPSala.Text = "Sala :"
        '
        'cbPCategoria
        '
        Me.cbPCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPCategoria.FormattingEnabled = True
        Me.cbPCategoria.Location = New System.Drawing.Point(114, 23)
        Me.cbPCategoria.Name = "cbPCategoria"
        Me.cbPCategoria.Size = New System.Drawing.Size(308, 21)
        Me.cbPCategoria.TabIndex = 1
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(8, 26)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(58, 13)
        Me.lblCategoria.TabIndex = 0
        Me.lblCategoria.Text = "Categoria :"
        '
        'txtPObservaciones
        '
        Me.txtPObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPObservaciones.Location = New System.Drawing.Point(114, 80)
        Me.txtPObservaciones.MaskSize = 250
        Me.txtPObservaciones.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPObservaciones.MaxLength = 250
        Me.txtPObservaciones.Multiline = True
        Me.txtPObservaciones.Name = "txtPObservaciones"
        Me.txtPObservaciones.Pattern = Nothing
        Me.txtPObservaciones.Requerido = True
        Me.txtPObservaciones.Size = New System.Drawing.Size(650, 20)
        Me.txtPObservaciones.TabIndex = 9
        Me.txtPObservaciones.UpperCase = "True"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(9, 82)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(84, 13)
        Me.Label45.TabIndex = 8
        Me.Label45.Text = "Observaciones :"
        '
        'cbPTurno
        '
        Me.cbPTurno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPTurno.FormattingEnabled = True
        Me.cbPTurno.Location = New System.Drawing.Point(509, 50)
        Me.cbPTurno.Name = "cbPTurno"
        Me.cbPTurno.Size = New System.Drawing.Size(190, 21)
        Me.cbPTurno.TabIndex = 7
        '
        'lblPTurno
        '
        Me.lblPTurno.AutoSize = True
        Me.lblPTurno.Location = New System.Drawing.Point(439, 53)
        Me.lblPTurno.Name = "lblPTurno"
        Me.lblPTurno.Size = New System.Drawing.Size(44, 13)
        Me.lblPTurno.TabIndex = 6
        Me.lblPTurno.Text = "Turno : "
        '
        'cbPEstadoContrato
        '
        Me.cbPEstadoContrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPEstadoContrato.FormattingEnabled = True
        Me.cbPEstadoContrato.Location = New System.Drawing.Point(114, 50)
        Me.cbPEstadoContrato.Name = "cbPEstadoContrato"
        Me.cbPEstadoContrato.Size = New System.Drawing.Size(308, 21)
        Me.cbPEstadoContrato.TabIndex = 5
        '
        'lblPEstado
        '
        Me.lblPEstado.AutoSize = True
        Me.lblPEstado.Location = New System.Drawing.Point(9, 53)
        Me.lblPEstado.Name = "lblPEstado"
        Me.lblPEstado.Size = New System.Drawing.Size(53, 13)
        Me.lblPEstado.TabIndex = 4
        Me.lblPEstado.Text = "Contrato :"
        '
        'gbPDatosPersonales
        '
        Me.gbPDatosPersonales.Controls.Add(Me.lblPCURP)
        Me.gbPDatosPersonales.Controls.Add(Me.txtPCURP)
        Me.gbPDatosPersonales.Controls.Add(Me.cbPEstadoCivil)
        Me.gbPDatosPersonales.Controls.Add(Me.lblPEstadoCivil)
        Me.gbPDatosPersonales.Controls.Add(Me.lblANSS)
        Me.gbPDatosPersonales.Controls.Add(Me.txtPNSS)
        Me.gbPDatosPersonales.Controls.Add(Me.txtPNombre)
        Me.gbPDatosPersonales.Controls.Add(Me.lblPNombre)
        Me.gbPDatosPersonales.Controls.Add(Me.txtPApellidoMaterno)
        Me.gbPDatosPersonales.Controls.Add(Me.lblPApellidoMaterno)
        Me.gbPDatosPersonales.Controls.Add(Me.txtPApellidoPaterno)
        Me.gbPDatosPersonales.Controls.Add(Me.lblPApellidoPaterno)
        Me.gbPDatosPersonales.Location = New System.Drawing.Point(16, 154)
        Me.gbPDatosPersonales.Name = "gbPDatosPersonales"
        Me.gbPDatosPersonales.Size = New System.Drawing.Size(777, 86)
        Me.gbPDatosPersonales.TabIndex = 1
        Me.gbPDatosPersonales.TabStop = False
        Me.gbPDatosPersonales.Text = "Datos Personales"
        '
        'lblPCURP
        '
        Me.lblPCURP.AutoSize = True
        Me.lblPCURP.Location = New System.Drawing.Point(271, 30)
        Me.lblPCURP.Name = "lblPCURP"
        Me.lblPCURP.Size = New System.Drawing.Size(55, 13)
        Me.lblPCURP.TabIndex = 2
        Me.lblPCURP.Text = "C.U.R.P. :"
        '
        'txtPCURP
        '
        Me.txtPCURP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPCURP.Location = New System.Drawing.Point(364, 28)
        Me.txtPCURP.MaskSize = 18
        Me.txtPCURP.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtPCURP.MaxLength = 18
        Me.txtPCURP.Name = "txtPCURP"
        Me.txtPCURP.Pattern = Nothing
        Me.txtPCURP.Requerido = True
        Me.txtPCURP.Size = New System.Drawing.Size(160, 20)
        Me.txtPCURP.TabIndex = 3
        Me.txtPCURP.UpperCase = "True"
        '
        'cbPEstadoCivil
        '
        Me.cbPEstadoCivil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPEstadoCivil.FormattingEnabled = True
        Me.cbPEstadoCivil.Location = New System.Drawing.Point(610, 27)
        Me.cbPEstadoCivil.Name = "cbPEstadoCivil"
        Me.cbPEstadoCivil.Size = New System.Drawing.Size(154, 21)
        Me.cbPEstadoCivil.TabIndex = 5
        '
        'lblPEstadoCivil
        '
        Me.lblPEstadoCivil.AutoSize = True
        Me.lblPEstadoCivil.Location = New System.Drawing.Point(542, 30)
        Me.lblPEstadoCivil.Name = "lblPEstadoCivil"
        Me.lblPEstadoCivil.Size = New System.Drawing.Size(68, 13)
        Me.lblPEstadoCivil.TabIndex = 4
        Me.lblPEstadoCivil.Text = "Estado Civil :"
        '
        'lblANSS
        '
        Me.lblANSS.Location = New System.Drawing.Point(8, 23)
        Me.lblANSS.Name = "lblANSS"
        Me.lblANSS.Size = New System.Drawing.Size(96, 30)
        Me.lblANSS.TabIndex = 0
        Me.lblANSS.Text = "Número de Seguridad Social :"
        '
        'txtPNSS
        '
        Me.txtPNSS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPNSS.Location = New System.Drawing.Point(114, 28)
        Me.txtPNSS.MaskSize = 11
        Me.txtPNSS.MaskType = IxdeVio.TextValidator.Types.SSN
        Me.txtPNSS.MaxLength = 11
        Me.txtPNSS.Name = "txtPNSS"
        Me.txtPNSS.Pattern = Nothing
        Me.txtPNSS.Requerido = True
        Me.txtPNSS.Size = New System.Drawing.Size(144, 20)
        Me.txtPNSS.TabIndex = 1
        Me.txtPNSS.UpperCase = "True"
        '
        'txtPNombre
        '
        Me.txtPNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPNombre.Location = New System.Drawing.Point(610, 55)
        Me.txtPNombre.MaskSize = 27
        Me.txtPNombre.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPNombre.MaxLength = 27
        Me.txtPNombre.Name = "txtPNombre"
        Me.txtPNombre.Pattern = Nothing
        Me.txtPNombre.Requerido = True
        Me.txtPNombre.Size = New System.Drawing.Size(154, 20)
        Me.txtPNombre.TabIndex = 11
        Me.txtPNombre.UpperCase = "True"
        '
        'lblPNombre
        '
        Me.lblPNombre.AutoSize = True
        Me.lblPNombre.Location = New System.Drawing.Point(542, 59)
        Me.lblPNombre.Name = "lblPNombre"
        Me.lblPNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblPNombre.TabIndex = 10
        Me.lblPNombre.Text = "Nombre :"
        '
        'txtPApellidoMaterno
        '
        Me.txtPApellidoMaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPApellidoMaterno.Location = New System.Drawing.Point(363, 55)
        Me.txtPApellidoMaterno.MaskSize = 27
        Me.txtPApellidoMaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPApellidoMaterno.MaxLength = 27
        Me.txtPApellidoMaterno.Name = "txtPApellidoMaterno"
        Me.txtPApellidoMaterno.Pattern = Nothing
        Me.txtPApellidoMaterno.Requerido = False
        Me.txtPApellidoMaterno.Size = New System.Drawing.Size(160, 20)
        Me.txtPApellidoMaterno.TabIndex = 9
        Me.txtPApellidoMaterno.UpperCase = "True"
        '
        'lblPApellidoMaterno
        '
        Me.lblPApellidoMaterno.AutoSize = True
        Me.lblPApellidoMaterno.Location = New System.Drawing.Point(271, 59)
        Me.lblPApellidoMaterno.Name = "lblPApellidoMaterno"
        Me.lblPApellidoMaterno.Size = New System.Drawing.Size(92, 13)
        Me.lblPApellidoMaterno.TabIndex = 8
        Me.lblPApellidoMaterno.Text = "Apellido Materno :"
        '
        'txtPApellidoPaterno
        '
        Me.txtPApellidoPaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPApellidoPaterno.Location = New System.Drawing.Point(114, 55)
        Me.txtPApellidoPaterno.MaskSize = 27
        Me.txtPApellidoPaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPApellidoPaterno.MaxLength = 27
        Me.txtPApellidoPaterno.Name = "txtPApellidoPaterno"
        Me.txtPApellidoPaterno.Pattern = Nothing
        Me.txtPApellidoPaterno.Requerido = True
        Me.txtPApellidoPaterno.Size = New System.Drawing.Size(144, 20)
        Me.txtPApellidoPaterno.TabIndex = 7
        Me.txtPApellidoPaterno.UpperCase = "True"
        '
        'lblPApellidoPaterno
        '
        Me.lblPApellidoPaterno.AutoSize = True
        Me.lblPApellidoPaterno.Location = New System.Drawing.Point(8, 59)
        Me.lblPApellidoPaterno.Name = "lblPApellidoPaterno"
        Me.lblPApellidoPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblPApellidoPaterno.TabIndex = 6
        Me.lblPApellidoPaterno.Text = "Apellido Paterno :"
        '
        'gbPDomicilio
        '
        Me.gbPDomicilio.Controls.Add(Me.lblPTelefono)
        Me.gbPDomicilio.Controls.Add(Me.txtPTelefonoCelular)
        Me.gbPDomicilio.Controls.Add(Me.txtPTelefono)
        Me.gbPDomicilio.Controls.Add(Me.cbPMunicipio)
        Me.gbPDomicilio.Controls.Add(Me.lblPTelefonoCelular)
        Me.gbPDomicilio.Controls.Add(Me.lblPDelegacionMunicipio)
        Me.gbPDomicilio.Controls.Add(Me.lblPEmail)
        Me.gbPDomicilio.Controls.Add(Me.txtPEmail)
        Me.gbPDomicilio.Controls.Add(Me.cbPEntidadFederativa)
        Me.gbPDomicilio.Controls.Add(Me.lblPEntidadFederativa)
        Me.gbPDomicilio.Controls.Add(Me.txtPColonia)
        Me.gbPDomicilio.Controls.Add(Me.lblPColonia)
        Me.gbPDomicilio.Controls.Add(Me.txtPCodigoPostal)
        Me.gbPDomicilio.Controls.Add(Me.lblPCP)
        Me.gbPDomicilio.Controls.Add(Me.txtPNumeroInterior)
        Me.gbPDomicilio.Controls.Add(Me.lblPNumeroInterior)
        Me.gbPDomicilio.Controls.Add(Me.txtPNumeroExterior)
        Me.gbPDomicilio.Controls.Add(Me.lblPNumeroExterior)
        Me.gbPDomicilio.Controls.Add(Me.txtPCalle)
        Me.gbPDomicilio.Controls.Add(Me.lblPCalle)
        Me.gbPDomicilio.Location = New System.Drawing.Point(16, 246)
        Me.gbPDomicilio.Name = "gbPDomicilio"
        Me.gbPDomicilio.Size = New System.Drawing.Size(777, 130)
        Me.gbPDomicilio.TabIndex = 2
        Me.gbPDomicilio.TabStop = False
        Me.gbPDomicilio.Text = "Domicilio"
        '
        'lblPTelefono
        '
        Me.lblPTelefono.AutoSize = True
        Me.lblPTelefono.Location = New System.Drawing.Point(9, 101)
        Me.lblPTelefono.Name = "lblPTelefono"
        Me.lblPTelefono.Size = New System.Drawing.Size(55, 13)
        Me.lblPTelefono.TabIndex = 14
        Me.lblPTelefono.Text = "Teléfono :"
        '
        'txtPTelefonoCelular
        '
        Me.txtPTelefonoCelular.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPTelefonoCelular.Location = New System.Drawing.Point(298, 99)
        Me.txtPTelefonoCelular.MaskSize = 30
        Me.txtPTelefonoCelular.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPTelefonoCelular.MaxLength = 30
        Me.txtPTelefonoCelular.Name = "txtPTelefonoCelular"
        Me.txtPTelefonoCelular.Pattern = Nothing
        Me.txtPTelefonoCelular.Requerido = False
        Me.txtPTelefonoCelular.Size = New System.Drawing.Size(116, 20)
        Me.txtPTelefonoCelular.TabIndex = 17
        Me.txtPTelefonoCelular.UpperCase = "True"
        '
        'txtPTelefono
        '
        Me.txtPTelefono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPTelefono.CausesValidation = False
        Me.txtPTelefono.Location = New System.Drawing.Point(114, 99)
        Me.txtPTelefono.MaskSize = 30
        Me.txtPTelefono.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPTelefono.MaxLength = 30
        Me.txtPTelefono.Name = "txtPTelefono"
        Me.txtPTelefono.Pattern = Nothing
        Me.txtPTelefono.Requerido = False
        Me.txtPTelefono.Size = New System.Drawing.Size(112, 20)
        Me.txtPTelefono.TabIndex = 15
        Me.txtPTelefono.UpperCase = "True"
        '
        'cbPMunicipio
        '
        Me.cbPMunicipio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPMunicipio.FormattingEnabled = True
        Me.cbPMunicipio.Location = New System.Drawing.Point(509, 69)
        Me.cbPMunicipio.Name = "cbPMunicipio"
        Me.cbPMunicipio.Size = New System.Drawing.Size(257, 21)
        Me.cbPMunicipio.TabIndex = 13
        '
        'lblPTelefonoCelular
        '
        Me.lblPTelefonoCelular.AutoSize = True
        Me.lblPTelefonoCelular.Location = New System.Drawing.Point(247, 101)
        Me.lblPTelefonoCelular.Name = "lblPTelefonoCelular"
        Me.lblPTelefonoCelular.Size = New System.Drawing.Size(45, 13)
        Me.lblPTelefonoCelular.TabIndex = 16
        Me.lblPTelefonoCelular.Text = "Celular :"
        '
        'lblPDelegacionMunicipio
        '
        Me.lblPDelegacionMunicipio.Location = New System.Drawing.Point(378, 75)
        Me.lblPDelegacionMunicipio.Name = "lblPDelegacionMunicipio"
        Me.lblPDelegacionMunicipio.Size = New System.Drawing.Size(130, 21)
        Me.lblPDelegacionMunicipio.TabIndex = 12
        Me.lblPDelegacionMunicipio.Text = "Municipio/Demarcación :"
        '
        'lblPEmail
        '
        Me.lblPEmail.Location = New System.Drawing.Point(439, 96)
        Me.lblPEmail.Name = "lblPEmail"
        Me.lblPEmail.Size = New System.Drawing.Size(69, 30)
        Me.lblPEmail.TabIndex = 18
        Me.lblPEmail.Text = "Correo Electrónico :"
        '
        'txtPEmail
        '
        Me.txtPEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPEmail.Location = New System.Drawing.Point(509, 99)
        Me.txtPEmail.MaskSize = 60
        Me.txtPEmail.MaskType = IxdeVio.TextValidator.Types.Email
        Me.txtPEmail.MaxLength = 60
        Me.txtPEmail.Name = "txtPEmail"
        Me.txtPEmail.Pattern = ""
        Me.txtPEmail.Requerido = False
        Me.txtPEmail.Size = New System.Drawing.Size(257, 20)
        Me.txtPEmail.TabIndex = 19
        Me.txtPEmail.UpperCase = "True"
        '
        'cbPEntidadFederativa
        '
        Me.cbPEntidadFederativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPEntidadFederativa.FormattingEnabled = True
        Me.cbPEntidadFederativa.Location = New System.Drawing.Point(114, 72)
        Me.cbPEntidadFederativa.Name = "cbPEntidadFederativa"
        Me.cbPEntidadFederativa.Size = New System.Drawing.Size(196, 21)
        Me.cbPEntidadFederativa.TabIndex = 11
        '
        'lblPEntidadFederativa
        '
        Me.lblPEntidadFederativa.Location = New System.Drawing.Point(9, 75)
        Me.lblPEntidadFederativa.Name = "lblPEntidadFederativa"
        Me.lblPEntidadFederativa.Size = New System.Drawing.Size(108, 21)
        Me.lblPEntidadFederativa.TabIndex = 10
        Me.lblPEntidadFederativa.Text = "Entidad Federativa :"
        '
        'txtPColonia
        '
        Me.txtPColonia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPColonia.Location = New System.Drawing.Point(114, 46)
        Me.txtPColonia.MaskSize = 60
        Me.txtPColonia.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPColonia.MaxLength = 50
        Me.txtPColonia.Name = "txtPColonia"
        Me.txtPColonia.Pattern = Nothing
        Me.txtPColonia.Requerido = True
        Me.txtPColonia.Size = New System.Drawing.Size(308, 20)
        Me.txtPColonia.TabIndex = 7
        Me.txtPColonia.UpperCase = "True"
        '
        'lblPColonia
        '
        Me.lblPColonia.AutoSize = True
        Me.lblPColonia.Location = New System.Drawing.Point(8, 48)
        Me.lblPColonia.Name = "lblPColonia"
        Me.lblPColonia.Size = New System.Drawing.Size(48, 13)
        Me.lblPColonia.TabIndex = 6
        Me.lblPColonia.Text = "Colonia :"
        '
        'txtPCodigoPostal
        '
        Me.txtPCodigoPostal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPCodigoPostal.Location = New System.Drawing.Point(509, 45)
        Me.txtPCodigoPostal.MaskSize = 5
        Me.txtPCodigoPostal.MaskType = IxdeVio.TextValidator.Types.CP
        Me.txtPCodigoPostal.MaxLength = 5
        Me.txtPCodigoPostal.Name = "txtPCodigoPostal"
        Me.txtPCodigoPostal.Pattern = Nothing
        Me.txtPCodigoPostal.Requerido = True
        Me.txtPCodigoPostal.Size = New System.Drawing.Size(72, 20)
        Me.txtPCodigoPostal.TabIndex = 9
        Me.txtPCodigoPostal.UpperCase = "True"
        '
        'lblPCP
        '
        Me.lblPCP.AutoSize = True
        Me.lblPCP.Location = New System.Drawing.Point(439, 48)
        Me.lblPCP.Name = "lblPCP"
        Me.lblPCP.Size = New System.Drawing.Size(33, 13)
        Me.lblPCP.TabIndex = 8
        Me.lblPCP.Text = "C.P. :"
        '
        'txtPNumeroInterior
        '
        Me.txtPNumeroInterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPNumeroInterior.Location = New System.Drawing.Point(679, 19)
        Me.txtPNumeroInterior.MaskSize = 30
        Me.txtPNumeroInterior.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPNumeroInterior.MaxLength = 20
        Me.txtPNumeroInterior.Name = "txtPNumeroInterior"
        Me.txtPNumeroInterior.Pattern = Nothing
        Me.txtPNumeroInterior.Requerido = False
        Me.txtPNumeroInterior.Size = New System.Drawing.Size(85, 20)
        Me.txtPNumeroInterior.TabIndex = 5
        Me.txtPNumeroInterior.UpperCase = "True"
        '
        'lblPNumeroInterior
        '
        Me.lblPNumeroInterior.AutoSize = True
        Me.lblPNumeroInterior.Location = New System.Drawing.Point(617, 21)
        Me.lblPNumeroInterior.Name = "lblPNumeroInterior"
        Me.lblPNumeroInterior.Size = New System.Drawing.Size(56, 13)
        Me.lblPNumeroInterior.TabIndex = 4
        Me.lblPNumeroInterior.Text = "Num. Int. :"
        '
        'txtPNumeroExterior
        '
        Me.txtPNumeroExterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPNumeroExterior.Location = New System.Drawing.Point(509, 19)
        Me.txtPNumeroExterior.MaskSize = 30
        Me.txtPNumeroExterior.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPNumeroExterior.MaxLength = 20
        Me.txtPNumeroExterior.Name = "txtPNumeroExterior"
        Me.txtPNumeroExterior.Pattern = Nothing
        Me.txtPNumeroExterior.Requerido = True
        Me.txtPNumeroExterior.Size = New System.Drawing.Size(85, 20)
        Me.txtPNumeroExterior.TabIndex = 3
        Me.txtPNumeroExterior.UpperCase = "True"
        '
        'lblPNumeroExterior
        '
        Me.lblPNumeroExterior.AutoSize = True
        Me.lblPNumeroExterior.Location = New System.Drawing.Point(442, 21)
        Me.lblPNumeroExterior.Name = "lblPNumeroExterior"
        Me.lblPNumeroExterior.Size = New System.Drawing.Size(59, 13)
        Me.lblPNumeroExterior.TabIndex = 2
        Me.lblPNumeroExterior.Text = "Num. Ext. :"
        '
        'txtPCalle
        '
        Me.txtPCalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPCalle.Location = New System.Drawing.Point(114, 19)
        Me.txtPCalle.MaskSize = 60
        Me.txtPCalle.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPCalle.MaxLength = 30
        Me.txtPCalle.Name = "txtPCalle"
        Me.txtPCalle.Pattern = Nothing
        Me.txtPCalle.Requerido = True
        Me.txtPCalle.Size = New System.Drawing.Size(308, 20)
        Me.txtPCalle.TabIndex = 1
        Me.txtPCalle.UpperCase = "True"
        '
        'lblPCalle
        '
        Me.lblPCalle.AutoSize = True
        Me.lblPCalle.Location = New System.Drawing.Point(8, 21)
        Me.lblPCalle.Name = "lblPCalle"
        Me.lblPCalle.Size = New System.Drawing.Size(36, 13)
        Me.lblPCalle.TabIndex = 0
        Me.lblPCalle.Text = "Calle :"
        '
        'gbDgvPersonal
        '
        Me.gbDgvPersonal.Controls.Add(Me.dgvPersonal)
        Me.gbDgvPersonal.Location = New System.Drawing.Point(16, 8)
        Me.gbDgvPersonal.Name = "gbDgvPersonal"
        Me.gbDgvPersonal.Size = New System.Drawing.Size(777, 140)
        Me.gbDgvPersonal.TabIndex = 0
        Me.gbDgvPersonal.TabStop = False
        '
        'dgvPersonal
        '
        Me.dgvPersonal.AllowUserToAddRows = False
        Me.dgvPersonal.AllowUserToDeleteRows = False
        Me.dgvPersonal.AllowUserToOrderColumns = True
        Me.dgvPersonal.AllowUserToResizeRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPersonal.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvPersonal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPersonal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURP, Me.sNombre, Me.sApellidoPaterno, Me.sApellidoMaterno, Me.Column18, Me.sNSS, Me.sObservaciones})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPersonal.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvPersonal.Location = New System.Drawing.Point(8, 16)
        Me.dgvPersonal.MultiSelect = False
        Me.dgvPersonal.Name = "dgvPersonal"
        Me.dgvPersonal.ReadOnly = True
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle41.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle41.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle41.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPersonal.RowHeadersDefaultCellStyle = DataGridViewCellStyle41
        Me.dgvPersonal.Size = New System.Drawing.Size(756, 110)
        Me.dgvPersonal.TabIndex = 0
        '
        'sCURP
        '
        Me.sCURP.HeaderText = "CURP"
        Me.sCURP.Name = "sCURP"
        Me.sCURP.ReadOnly = True
        Me.sCURP.Width = 150
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Visible = False
        Me.sNombre.Width = 155
        '
        'sApellidoPaterno
        '
        Me.sApellidoPaterno.HeaderText = "Ap. Paterno"
        Me.sApellidoPaterno.Name = "sApellidoPaterno"
        Me.sApellidoPaterno.ReadOnly = True
        Me.sApellidoPaterno.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.sApellidoPaterno.Visible = False
        Me.sApellidoPaterno.Width = 5
        '
        'sApellidoMaterno
        '
        Me.sApellidoMaterno.HeaderText = "Ap. Materno"
        Me.sApellidoMaterno.Name = "sApellidoMaterno"
        Me.sApellidoMaterno.ReadOnly = True
        Me.sApellidoMaterno.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.sApellidoMaterno.Visible = False
        Me.sApellidoMaterno.Width = 5
        '
        'Column18
        '
        Me.Column18.HeaderText = "Nombre"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column18.Width = 185
        '
        'sNSS
        '
        Me.sNSS.HeaderText = "NSS"
        Me.sNSS.Name = "sNSS"
        Me.sNSS.ReadOnly = True
        Me.sNSS.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.sNSS.Visible = False
        Me.sNSS.Width = 5
        '
        'sObservaciones
        '
        Me.sObservaciones.HeaderText = "Observaciones"
        Me.sObservaciones.Name = "sObservaciones"
        Me.sObservaciones.ReadOnly = True
        Me.sObservaciones.Width = 360
        '
        'tcAcciones
        '
        Me.tcAcciones.Controls.Add(Me.tbDatosGenerales)
        Me.tcAcciones.Controls.Add(Me.tbDatosAcademicos)
        Me.tcAcciones.Controls.Add(Me.tbDatosComplementarios)
        Me.tcAcciones.Controls.Add(Me.tbExperienciaProfesional)
        Me.tcAcciones.Controls.Add(Me.tbIdiomas)
        Me.tcAcciones.Controls.Add(Me.tbHuellaDigital)
        Me.tcAcciones.ImageList = Me.ilEstadoDatos
        Me.tcAcciones.Location = New System.Drawing.Point(7, 75)
        Me.tcAcciones.Name = "tcAcciones"
        Me.tcAcciones.SelectedIndex = 0
        Me.tcAcciones.Size = New System.Drawing.Size(817, 531)
        Me.tcAcciones.TabIndex = 3
        '
        'tbHuellaDigital
        '
        Me.tbHuellaDigital.BackColor = System.Drawing.Color.White
        Me.tbHuellaDigital.Controls.Add(Me.pnBotonesHuella)
        Me.tbHuellaDigital.Controls.Add(Me.gbHuella)
        Me.tbHuellaDigital.Controls.Add(Me.gbDgvHuella)
        Me.tbHuellaDigital.Location = New System.Drawing.Point(4, 23)
        Me.tbHuellaDigital.Name = "tbHuellaDigital"
        Me.tbHuellaDigital.Padding = New System.Windows.Forms.Padding(3)
        Me.tbHuellaDigital.Size = New System.Drawing.Size(809, 504)
        Me.tbHuellaDigital.TabIndex = 8
        Me.tbHuellaDigital.Text = "Huella Digital"
        Me.tbHuellaDigital.UseVisualStyleBackColor = True
        '
        'pnBotonesHuella
        '
        Me.pnBotonesHuella.Controls.Add(Me.btnCancelarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnAceptarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnEliminarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnModificarHuella)
        Me.pnBotonesHuella.Controls.Add(Me.btnAgregarHuella)
        Me.pnBotonesHuella.Location = New System.Drawing.Point(16, 328)
        Me.pnBotonesHuella.Name = "pnBotonesHuella"
        Me.pnBotonesHuella.Size = New System.Drawing.Size(605, 35)
        Me.pnBotonesHuella.TabIndex = 2
        '
        'btnCancelarHuella
        '
        Me.btnCancelarHuella.Location = New System.Drawing.Point(524, 6)
        Me.btnCancelarHuella.Name = "btnCancelarHuella"
        Me.btnCancelarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnCancelarHuella.TabIndex = 4
        Me.btnCancelarHuella.Text = "&Cancelar"
        Me.btnCancelarHuella.UseVisualStyleBackColor = True
        '
        'btnAceptarHuella
        '
        Me.btnAceptarHuella.Location = New System.Drawing.Point(436, 6)
        Me.btnAceptarHuella.Name = "btnAceptarHuella"
        Me.btnAceptarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnAceptarHuella.TabIndex = 3
        Me.btnAceptarHuella.Text = "&Aceptar"
        Me.btnAceptarHuella.UseVisualStyleBackColor = True
        '
        'btnEliminarHuella
        '
        Me.btnEliminarHuella.Location = New System.Drawing.Point(195, 6)
        Me.btnEliminarHuella.Name = "btnEliminarHuella"
        Me.btnEliminarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnEliminarHuella.TabIndex = 2
        Me.btnEliminarHuella.Text = "&Eliminar"
        Me.btnEliminarHuella.UseVisualStyleBackColor = True
        '
        'btnModificarHuella
        '
        Me.btnModificarHuella.Location = New System.Drawing.Point(102, 6)
        Me.btnModificarHuella.Name = "btnModificarHuella"
        Me.btnModificarHuella.Size = New System.Drawing.Size(72, 24)
        Me.btnModificarHuella.TabIndex = 0
        Me.btnModificarHuella.Text = "&Modificar"
        Me.btnModificarHuella.UseVisualStyleBackColor = True
        '
        'btnAgregarHuella
        '
        Me.btnAgregarHuella.Enabled = False
        Me.btnAgregarHuella.Location = New System.Drawing.Point(3, 6)
        Me.btnAgregarHuella.Name = "btnAgregarHuella"
        Me.btnAgregarHuella.Size = New System.Drawing.Size(79, 24)
        Me.btnAgregarHuella.TabIndex = 1
        Me.btnAgregarHuella.Text = "&Agregar"
        Me.btnAgregarHuella.UseVisualStyleBackColor = True
        '
        'gbHuella
        '
        Me.gbHuella.Controls.Add(Me.pbHuella)
        Me.gbHuella.Controls.Add(Me.lblMensajeHuella)
        Me.gbHuella.Controls.Add(Me.pbDedoSeleccionado)
        Me.gbHuella.Controls.Add(Me.lbScannerList)
        Me.gbHuella.Controls.Add(Me.cbHDedo)
        Me.gbHuella.Controls.Add(Me.cbHMano)
        Me.gbHuella.Controls.Add(Me.lblDedo)
        Me.gbHuella.Controls.Add(Me.lblPMano)
        Me.gbHuella.Location = New System.Drawing.Point(306, 8)
        Me.gbHuella.Name = "gbHuella"
        Me.gbHuella.Size = New System.Drawing.Size(315, 269)
        Me.gbHuella.TabIndex = 1
        Me.gbHuella.TabStop = False
        Me.gbHuella.Text = "Datos Huella Digital"
        '
        'pbHuella
        '
        Me.pbHuella.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pbHuella.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbHuella.BoundingRectColor = System.Drawing.Color.Red
        Me.pbHuella.Location = New System.Drawing.Point(22, 19)
        Me.pbHuella.MinutiaColor = System.Drawing.Color.Red
        Me.pbHuella.Name = "pbHuella"
        Me.pbHuella.NeighborMinutiaColor = System.Drawing.Color.Orange
        Me.pbHuella.ResultImageColor = System.Drawing.Color.Green
        Me.pbHuella.SelectedMinutiaColor = System.Drawing.Color.Magenta
        Me.pbHuella.SelectedSingularPointColor = System.Drawing.Color.Magenta
        Me.pbHuella.SingularPointColor = System.Drawing.Color.Red
        Me.pbHuella.Size = New System.Drawing.Size(100, 100)
        Me.pbHuella.TabIndex = 14
        Me.pbHuella.TreeColor = System.Drawing.Color.Crimson
        Me.pbHuella.TreeMinutiaNumberDiplayFormat = CType(0, Neurotec.Biometrics.Gui.MinutiaNumberDiplayFormat)
        Me.pbHuella.TreeMinutiaNumberFont = New System.Drawing.Font("Arial", 10.0!)
        Me.pbHuella.TreeWidth = 2.0R
        '
        'lblMensajeHuella
        '
        Me.lblMensajeHuella.ForeColor = System.Drawing.Color.Blue
        Me.lblMensajeHuella.Location = New System.Drawing.Point(22, 212)
        Me.lblMensajeHuella.Name = "lblMensajeHuella"
        Me.lblMensajeHuella.Size = New System.Drawing.Size(271, 48)
        Me.lblMensajeHuella.TabIndex = 5
        Me.lblMensajeHuella.Visible = False
        '
        'pbDedoSeleccionado
        '
        Me.pbDedoSeleccionado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbDedoSeleccionado.Location = New System.Drawing.Point(143, 19)
        Me.pbDedoSeleccionado.Name = "pbDedoSeleccionado"
        Me.pbDedoSeleccionado.Size = New System.Drawing.Size(150, 100)
        Me.pbDedoSeleccionado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbDedoSeleccionado.TabIndex = 15
        Me.pbDedoSeleccionado.TabStop = False
        Me.pbDedoSeleccionado.Visible = False
        '
        'lbScannerList
        '
        Me.lbScannerList.FormattingEnabled = True
        Me.lbScannerList.Location = New System.Drawing.Point(12, 122)
        Me.lbScannerList.Name = "lbScannerList"
        Me.lbScannerList.Size = New System.Drawing.Size(60, 17)
        Me.lbScannerList.TabIndex = 4
        Me.lbScannerList.Visible = False
        '
        'cbHDedo
        '
        Me.cbHDedo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHDedo.FormattingEnabled = True
        Me.cbHDedo.Items.AddRange(New Object() {"-- Seleccione dedo --", "Pulgar", "Índice", "Medio / Mayor", "Anular", "Meñique"})
        Me.cbHDedo.Location = New System.Drawing.Point(143, 172)
        Me.cbHDedo.Name = "cbHDedo"
        Me.cbHDedo.Size = New System.Drawing.Size(150, 21)
        Me.cbHDedo.TabIndex = 3
        '
        'cbHMano
        '
        Me.cbHMano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHMano.FormattingEnabled = True
        Me.cbHMano.Items.AddRange(New Object() {"-- Seleccione mano --", "Derecha", "Izquierda"})
        Me.cbHMano.Location = New System.Drawing.Point(143, 145)
        Me.cbHMano.Name = "cbHMano"
        Me.cbHMano.Size = New System.Drawing.Size(150, 21)
        Me.cbHMano.TabIndex = 1
        '
        'lblDedo
        '
        Me.lblDedo.AutoSize = True
        Me.lblDedo.Location = New System.Drawing.Point(20, 176)
        Me.lblDedo.Name = "lblDedo"
        Me.lblDedo.Size = New System.Drawing.Size(39, 13)
        Me.lblDedo.TabIndex = 2
        Me.lblDedo.Text = "Dedo :"
        '
        'lblPMano
        '
        Me.lblPMano.AutoSize = True
        Me.lblPMano.Location = New System.Drawing.Point(20, 150)
        Me.lblPMano.Name = "lblPMano"
        Me.lblPMano.Size = New System.Drawing.Size(40, 13)
        Me.lblPMano.TabIndex = 0
        Me.lblPMano.Text = "Mano :"
        '
        'gbDgvHuella
        '
        Me.gbDgvHuella.Controls.Add(Me.dgvHuella)
        Me.gbDgvHuella.Location = New System.Drawing.Point(16, 8)
        Me.gbDgvHuella.Name = "gbDgvHuella"
        Me.gbDgvHuella.Size = New System.Drawing.Size(270, 269)
        Me.gbDgvHuella.TabIndex = 0
        Me.gbDgvHuella.TabStop = False
        '
        'dgvHuella
        '
        Me.dgvHuella.AllowUserToAddRows = False
        Me.dgvHuella.AllowUserToDeleteRows = False
        Me.dgvHuella.AllowUserToOrderColumns = True
        Me.dgvHuella.AllowUserToResizeRows = False
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHuella.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvHuella.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHuella.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn31, Me.FechaRegistro, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn34, Me.DataGridViewTextBoxColumn35})
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHuella.DefaultCellStyle = DataGridViewCellStyle20
        Me.dgvHuella.Location = New System.Drawing.Point(11, 16)
        Me.dgvHuella.Name = "dgvHuella"
        Me.dgvHuella.ReadOnly = True
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHuella.RowHeadersDefaultCellStyle = DataGridViewCellStyle21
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
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.Frozen = True
        Me.DataGridViewTextBoxColumn28.HeaderText = "Curp"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        Me.DataGridViewTextBoxColumn28.Visible = False
        Me.DataGridViewTextBoxColumn28.Width = 50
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
        'ilEstadoDatos
        '
        Me.ilEstadoDatos.ImageStream = CType(resources.GetObject("ilEstadoDatos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilEstadoDatos.TransparentColor = System.Drawing.Color.Transparent
        Me.ilEstadoDatos.Images.SetKeyName(0, "guardar.ico")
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
        Me.txtEstadoLector.Location = New System.Drawing.Point(45, 618)
        Me.txtEstadoLector.Name = "txtEstadoLector"
        Me.txtEstadoLector.Size = New System.Drawing.Size(155, 13)
        Me.txtEstadoLector.TabIndex = 4
        Me.txtEstadoLector.Text = "Lector de huella  no detectado."
        '
        'pbEstadoHuella
        '
        Me.pbEstadoHuella.Location = New System.Drawing.Point(9, 608)
        Me.pbEstadoHuella.Name = "pbEstadoHuella"
        Me.pbEstadoHuella.Size = New System.Drawing.Size(30, 30)
        Me.pbEstadoHuella.TabIndex = 12
        Me.pbEstadoHuella.TabStop = False
        '
        'ilEstadoHuella
        '
        Me.ilEstadoHuella.ImageStream = CType(resources.GetObject("ilEstadoHuella.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilEstadoHuella.TransparentColor = System.Drawing.Color.Transparent
        Me.ilEstadoHuella.Images.SetKeyName(0, "HuellaInactiva.jpg")
        Me.ilEstadoHuella.Images.SetKeyName(1, "HuellaActiva.jpg")
        '
        'frmAccionesPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(832, 640)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.txtEstadoLector)
        Me.Controls.Add(Me.pbEstadoHuella)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tcAcciones)
        Me.Controls.Add(Me.lblNombrePersonal)
        Me.Controls.Add(Me.gbFolio)
        Me.Controls.Add(Me.gbAcciones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccionesPersonal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Acciones Personal"
        Me.gbAcciones.ResumeLayout(False)
        Me.gbFolio.ResumeLayout(False)
        Me.gbFolio.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tbIdiomas.ResumeLayout(False)
        Me.pnBotonesIdiomas.ResumeLayout(False)
        Me.gbIdiomas.ResumeLayout(False)
        Me.gbIdiomas.PerformLayout()
        Me.gbDgvIdiomas.ResumeLayout(False)
        CType(Me.dgvIdiomas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbExperienciaProfesional.ResumeLayout(False)
        Me.pnBotonesExperienciaProfesional.ResumeLayout(False)
        Me.gbExperienciaProfesional.ResumeLayout(False)
        Me.gbExperienciaProfesional.PerformLayout()
        Me.gbDgvExperienciaProfesional.ResumeLayout(False)
        CType(Me.dgvExperienciaProfesional, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbDatosComplementarios.ResumeLayout(False)
        Me.pnBotonesDatosComplementarios.ResumeLayout(False)
        Me.gbDatosComplementarios.ResumeLayout(False)
        Me.gbDatosComplementarios.PerformLayout()
        Me.gbDgvDatosComplementarios.ResumeLayout(False)
        CType(Me.dgvDatosComplementarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbDatosAcademicos.ResumeLayout(False)
        Me.pnBotonesDatosAcademicos.ResumeLayout(False)
        Me.gbDatosAcademicos.ResumeLayout(False)
        Me.gbDatosAcademicos.PerformLayout()
        Me.gbDgvDatosAcademicos.ResumeLayout(False)
        CType(Me.dgvDatosAcademicos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbDatosGenerales.ResumeLayout(False)
        Me.gbOtrosDatos.ResumeLayout(False)
        Me.gbOtrosDatos.PerformLayout()
        Me.gbPDatosPersonales.ResumeLayout(False)
        Me.gbPDatosPersonales.PerformLayout()
        Me.gbPDomicilio.ResumeLayout(False)
        Me.gbPDomicilio.PerformLayout()
        Me.gbDgvPersonal.ResumeLayout(False)
        CType(Me.dgvPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcAcciones.ResumeLayout(False)
        Me.tbHuellaDigital.ResumeLayout(False)
        Me.pnBotonesHuella.ResumeLayout(False)
        Me.gbHuella.ResumeLayout(False)
        Me.gbHuella.PerformLayout()
        CType(Me.pbDedoSeleccionado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDgvHuella.ResumeLayout(False)
        CType(Me.dgvHuella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbEstadoHuella, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
