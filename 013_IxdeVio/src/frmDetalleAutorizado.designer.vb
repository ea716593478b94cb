<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetalleAutorizado
    Inherits IxdeVio.AbstractForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetalleAutorizado))
    Me.gbPersonaAutorizada = New System.Windows.Forms.GroupBox()
    Me.picAutorizado = New System.Windows.Forms.PictureBox()
    Me.btnFotoAutorizado = New System.Windows.Forms.Button()
    Me.txtExtension = New IxdeVio.TextValidator(Me.components)
    Me.txtTelTrabajo = New IxdeVio.TextValidator(Me.components)
    Me.txtTelCasa = New IxdeVio.TextValidator(Me.components)
    Me.cbMunicipio = New System.Windows.Forms.ComboBox()
    Me.cbEntidadFederativa = New System.Windows.Forms.ComboBox()
    Me.txtColonia = New IxdeVio.TextValidator(Me.components)
    Me.txtCP = New IxdeVio.TextValidator(Me.components)
    Me.txtNumInterior = New IxdeVio.TextValidator(Me.components)
    Me.txtNumExterior = New IxdeVio.TextValidator(Me.components)
    Me.txtCalle = New IxdeVio.TextValidator(Me.components)
    Me.txtCurp = New IxdeVio.TextValidator(Me.components)
    Me.txtNombre = New IxdeVio.TextValidator(Me.components)
    Me.txtApellidoMaterno = New IxdeVio.TextValidator(Me.components)
    Me.txtApellidoPaterno = New IxdeVio.TextValidator(Me.components)
    Me.txtCvePersonaAutorizada = New IxdeVio.TextValidator(Me.components)
    Me.lblExtension = New System.Windows.Forms.Label()
    Me.lblTelTrabajo = New System.Windows.Forms.Label()
    Me.lblTelCasa = New System.Windows.Forms.Label()
    Me.lblMunicipio = New System.Windows.Forms.Label()
    Me.lblEntidadFederativa = New System.Windows.Forms.Label()
    Me.lbLColonia = New System.Windows.Forms.Label()
    Me.lblCP = New System.Windows.Forms.Label()
    Me.lblNumInterior = New System.Windows.Forms.Label()
    Me.lblNumExterior = New System.Windows.Forms.Label()
    Me.lblCalle = New System.Windows.Forms.Label()
    Me.lblCurp = New System.Windows.Forms.Label()
    Me.lblNombre = New System.Windows.Forms.Label()
    Me.lbApellidoMaterno = New System.Windows.Forms.Label()
    Me.lblApellidoPaterno = New System.Windows.Forms.Label()
    Me.lblCvePersonaAutorizada = New System.Windows.Forms.Label()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.btnCancelar = New System.Windows.Forms.Button()
    Me.gbHuellaDigital = New System.Windows.Forms.GroupBox()
    Me.bntCancelar = New System.Windows.Forms.Button()
    Me.btnEnrolar = New System.Windows.Forms.Button()
    Me.btnEliminar = New System.Windows.Forms.Button()
    Me.btnCapturarHuella = New System.Windows.Forms.Button()
    Me.btnModificar = New System.Windows.Forms.Button()
    Me.dgvHuella = New System.Windows.Forms.DataGridView()
    Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.FechaRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.pbHuella = New Neurotec.Biometrics.Gui.NFingerView()
    Me.lblMensajeHuella = New System.Windows.Forms.Label()
    Me.txtResultadoHuella = New System.Windows.Forms.TextBox()
    Me.pbDedoSeleccionado = New System.Windows.Forms.PictureBox()
    Me.cboMano = New System.Windows.Forms.ComboBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.cboDedo = New System.Windows.Forms.ComboBox()
    Me.ilHuella = New System.Windows.Forms.ImageList(Me.components)
    Me.txtEstadoLector = New System.Windows.Forms.Label()
    Me.pbEstadoHuella = New System.Windows.Forms.PictureBox()
    Me.ilEstadoHuella = New System.Windows.Forms.ImageList(Me.components)
    Me.TbControlPersonasA = New System.Windows.Forms.TabControl()
    Me.TabPage1 = New System.Windows.Forms.TabPage()
    Me.TabPage2 = New System.Windows.Forms.TabPage()
    Me.gbPersonaAutorizada.SuspendLayout()
    CType(Me.picAutorizado, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.gbHuellaDigital.SuspendLayout()
    CType(Me.dgvHuella, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    CType(Me.pbDedoSeleccionado, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pbEstadoHuella, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TbControlPersonasA.SuspendLayout()
    Me.TabPage1.SuspendLayout()
    Me.TabPage2.SuspendLayout()
    Me.SuspendLayout()
    '
    'gbPersonaAutorizada
    '
    Me.gbPersonaAutorizada.Controls.Add(Me.picAutorizado)
    Me.gbPersonaAutorizada.Controls.Add(Me.btnFotoAutorizado)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtExtension)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtTelTrabajo)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtTelCasa)
    Me.gbPersonaAutorizada.Controls.Add(Me.cbMunicipio)
    Me.gbPersonaAutorizada.Controls.Add(Me.cbEntidadFederativa)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtColonia)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtCP)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtNumInterior)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtNumExterior)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtCalle)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtCurp)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtNombre)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtApellidoMaterno)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtApellidoPaterno)
    Me.gbPersonaAutorizada.Controls.Add(Me.txtCvePersonaAutorizada)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblExtension)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblTelTrabajo)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblTelCasa)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblMunicipio)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblEntidadFederativa)
    Me.gbPersonaAutorizada.Controls.Add(Me.lbLColonia)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblCP)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblNumInterior)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblNumExterior)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblCalle)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblCurp)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblNombre)
    Me.gbPersonaAutorizada.Controls.Add(Me.lbApellidoMaterno)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblApellidoPaterno)
    Me.gbPersonaAutorizada.Controls.Add(Me.lblCvePersonaAutorizada)
    Me.gbPersonaAutorizada.Location = New System.Drawing.Point(6, 16)
    Me.gbPersonaAutorizada.Name = "gbPersonaAutorizada"
    Me.gbPersonaAutorizada.Size = New System.Drawing.Size(632, 355)
    Me.gbPersonaAutorizada.TabIndex = 0
    Me.gbPersonaAutorizada.TabStop = False
    '
    'picAutorizado
    '
    Me.picAutorizado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.picAutorizado.Location = New System.Drawing.Point(508, 16)
    Me.picAutorizado.Name = "picAutorizado"
    Me.picAutorizado.Size = New System.Drawing.Size(100, 110)
    Me.picAutorizado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.picAutorizado.TabIndex = 31
    Me.picAutorizado.TabStop = False
    '
    'btnFotoAutorizado
    '
    Me.btnFotoAutorizado.Location = New System.Drawing.Point(526, 132)
    Me.btnFotoAutorizado.Name = "btnFotoAutorizado"
    Me.btnFotoAutorizado.Size = New System.Drawing.Size(82, 24)
    Me.btnFotoAutorizado.TabIndex = 10
    Me.btnFotoAutorizado.Text = "Video"
    Me.btnFotoAutorizado.UseVisualStyleBackColor = True
    '
    'txtExtension
    '
    Me.txtExtension.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtExtension.Location = New System.Drawing.Point(509, 296)
    Me.txtExtension.MaskSize = 10
    Me.txtExtension.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtExtension.MaxLength = 10
    Me.txtExtension.Name = "txtExtension"
    Me.txtExtension.Pattern = Nothing
    Me.txtExtension.Requerido = False
    Me.txtExtension.Size = New System.Drawing.Size(100, 20)
    Me.txtExtension.TabIndex = 30
    Me.txtExtension.UpperCase = "True"
    '
    'txtTelTrabajo
    '
    Me.txtTelTrabajo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtTelTrabajo.Location = New System.Drawing.Point(333, 296)
    Me.txtTelTrabajo.MaskSize = 30
    Me.txtTelTrabajo.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtTelTrabajo.MaxLength = 30
    Me.txtTelTrabajo.Name = "txtTelTrabajo"
    Me.txtTelTrabajo.Pattern = Nothing
    Me.txtTelTrabajo.Requerido = False
    Me.txtTelTrabajo.Size = New System.Drawing.Size(132, 20)
    Me.txtTelTrabajo.TabIndex = 28
    Me.txtTelTrabajo.UpperCase = "True"
    '
    'txtTelCasa
    '
    Me.txtTelCasa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtTelCasa.Location = New System.Drawing.Point(95, 296)
    Me.txtTelCasa.MaskSize = 30
    Me.txtTelCasa.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtTelCasa.MaxLength = 30
    Me.txtTelCasa.Name = "txtTelCasa"
    Me.txtTelCasa.Pattern = Nothing
    Me.txtTelCasa.Requerido = False
    Me.txtTelCasa.Size = New System.Drawing.Size(138, 20)
    Me.txtTelCasa.TabIndex = 26
    Me.txtTelCasa.UpperCase = "True"
    '
    'cbMunicipio
    '
    Me.cbMunicipio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbMunicipio.FormattingEnabled = True
    Me.cbMunicipio.Location = New System.Drawing.Point(424, 265)
    Me.cbMunicipio.Name = "cbMunicipio"
    Me.cbMunicipio.Size = New System.Drawing.Size(185, 21)
    Me.cbMunicipio.TabIndex = 24
    '
    'cbEntidadFederativa
    '
    Me.cbEntidadFederativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbEntidadFederativa.FormattingEnabled = True
    Me.cbEntidadFederativa.Location = New System.Drawing.Point(108, 265)
    Me.cbEntidadFederativa.Name = "cbEntidadFederativa"
    Me.cbEntidadFederativa.Size = New System.Drawing.Size(191, 21)
    Me.cbEntidadFederativa.TabIndex = 22
    '
    'txtColonia
    '
    Me.txtColonia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtColonia.Location = New System.Drawing.Point(95, 236)
    Me.txtColonia.MaskSize = 60
    Me.txtColonia.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtColonia.MaxLength = 60
    Me.txtColonia.Name = "txtColonia"
    Me.txtColonia.Pattern = Nothing
    Me.txtColonia.Requerido = True
    Me.txtColonia.Size = New System.Drawing.Size(513, 20)
    Me.txtColonia.TabIndex = 20
    Me.txtColonia.UpperCase = "True"
    '
    'txtCP
    '
    Me.txtCP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtCP.Location = New System.Drawing.Point(540, 206)
    Me.txtCP.MaskSize = 5
    Me.txtCP.MaskType = IxdeVio.TextValidator.Types.CP
    Me.txtCP.MaxLength = 5
    Me.txtCP.Name = "txtCP"
    Me.txtCP.Pattern = Nothing
    Me.txtCP.Requerido = False
    Me.txtCP.Size = New System.Drawing.Size(69, 20)
    Me.txtCP.TabIndex = 18
    Me.txtCP.UpperCase = "True"
    '
    'txtNumInterior
    '
    Me.txtNumInterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtNumInterior.Location = New System.Drawing.Point(347, 206)
    Me.txtNumInterior.MaskSize = 30
    Me.txtNumInterior.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtNumInterior.MaxLength = 30
    Me.txtNumInterior.Name = "txtNumInterior"
    Me.txtNumInterior.Pattern = Nothing
    Me.txtNumInterior.Requerido = False
    Me.txtNumInterior.Size = New System.Drawing.Size(150, 20)
    Me.txtNumInterior.TabIndex = 16
    Me.txtNumInterior.UpperCase = "True"
    '
    'txtNumExterior
    '
    Me.txtNumExterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtNumExterior.Location = New System.Drawing.Point(95, 206)
    Me.txtNumExterior.MaskSize = 30
    Me.txtNumExterior.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtNumExterior.MaxLength = 30
    Me.txtNumExterior.Name = "txtNumExterior"
    Me.txtNumExterior.Pattern = Nothing
    Me.txtNumExterior.Requerido = True
    Me.txtNumExterior.Size = New System.Drawing.Size(204, 20)
    Me.txtNumExterior.TabIndex = 14
    Me.txtNumExterior.UpperCase = "True"
    '
    'txtCalle
    '
    Me.txtCalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtCalle.Location = New System.Drawing.Point(95, 174)
    Me.txtCalle.MaskSize = 60
    Me.txtCalle.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtCalle.MaxLength = 60
    Me.txtCalle.Name = "txtCalle"
    Me.txtCalle.Pattern = Nothing
    Me.txtCalle.Requerido = True
    Me.txtCalle.Size = New System.Drawing.Size(513, 20)
    Me.txtCalle.TabIndex = 12
    Me.txtCalle.UpperCase = "True"
    '
    'txtCurp
    '
    Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtCurp.Location = New System.Drawing.Point(95, 114)
    Me.txtCurp.MaskSize = 18
    Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.CURP
    Me.txtCurp.MaxLength = 18
    Me.txtCurp.Name = "txtCurp"
    Me.txtCurp.Pattern = Nothing
    Me.txtCurp.Requerido = True
    Me.txtCurp.Size = New System.Drawing.Size(192, 20)
    Me.txtCurp.TabIndex = 9
    Me.txtCurp.UpperCase = "True"
    '
    'txtNombre
    '
    Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtNombre.Location = New System.Drawing.Point(95, 84)
    Me.txtNombre.MaskSize = 27
    Me.txtNombre.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtNombre.MaxLength = 27
    Me.txtNombre.Name = "txtNombre"
    Me.txtNombre.Pattern = Nothing
    Me.txtNombre.Requerido = True
    Me.txtNombre.Size = New System.Drawing.Size(138, 20)
    Me.txtNombre.TabIndex = 7
    Me.txtNombre.UpperCase = "True"
    '
    'txtApellidoMaterno
    '
    Me.txtApellidoMaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtApellidoMaterno.Location = New System.Drawing.Point(339, 54)
    Me.txtApellidoMaterno.MaskSize = 27
    Me.txtApellidoMaterno.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtApellidoMaterno.MaxLength = 27
    Me.txtApellidoMaterno.Name = "txtApellidoMaterno"
    Me.txtApellidoMaterno.Pattern = Nothing
    Me.txtApellidoMaterno.Requerido = False
    Me.txtApellidoMaterno.Size = New System.Drawing.Size(139, 20)
    Me.txtApellidoMaterno.TabIndex = 5
    Me.txtApellidoMaterno.UpperCase = "True"
    '
    'txtApellidoPaterno
    '
    Me.txtApellidoPaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtApellidoPaterno.Location = New System.Drawing.Point(95, 54)
    Me.txtApellidoPaterno.MaskSize = 27
    Me.txtApellidoPaterno.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtApellidoPaterno.MaxLength = 27
    Me.txtApellidoPaterno.Name = "txtApellidoPaterno"
    Me.txtApellidoPaterno.Pattern = Nothing
    Me.txtApellidoPaterno.Requerido = True
    Me.txtApellidoPaterno.Size = New System.Drawing.Size(138, 20)
    Me.txtApellidoPaterno.TabIndex = 3
    Me.txtApellidoPaterno.UpperCase = "True"
    '
    'txtCvePersonaAutorizada
    '
    Me.txtCvePersonaAutorizada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtCvePersonaAutorizada.Enabled = False
    Me.txtCvePersonaAutorizada.Location = New System.Drawing.Point(142, 16)
    Me.txtCvePersonaAutorizada.MaskSize = 10
    Me.txtCvePersonaAutorizada.MaskType = IxdeVio.TextValidator.Types.Texto
    Me.txtCvePersonaAutorizada.Name = "txtCvePersonaAutorizada"
    Me.txtCvePersonaAutorizada.Pattern = Nothing
    Me.txtCvePersonaAutorizada.Requerido = False
    Me.txtCvePersonaAutorizada.Size = New System.Drawing.Size(40, 20)
    Me.txtCvePersonaAutorizada.TabIndex = 1
    Me.txtCvePersonaAutorizada.UpperCase = "True"
    '
    'lblExtension
    '
    Me.lblExtension.AutoSize = True
    Me.lblExtension.Location = New System.Drawing.Point(471, 298)
    Me.lblExtension.Name = "lblExtension"
    Me.lblExtension.Size = New System.Drawing.Size(36, 13)
    Me.lblExtension.TabIndex = 29
    Me.lblExtension.Text = "Exts. :"
    '
    'lblTelTrabajo
    '
    Me.lblTelTrabajo.AutoSize = True
    Me.lblTelTrabajo.Location = New System.Drawing.Point(239, 298)
    Me.lblTelTrabajo.Name = "lblTelTrabajo"
    Me.lblTelTrabajo.Size = New System.Drawing.Size(94, 13)
    Me.lblTelTrabajo.TabIndex = 27
    Me.lblTelTrabajo.Text = "Teléfono Trabajo :"
    '
    'lblTelCasa
    '
    Me.lblTelCasa.AutoSize = True
    Me.lblTelCasa.Location = New System.Drawing.Point(6, 298)
    Me.lblTelCasa.Name = "lblTelCasa"
    Me.lblTelCasa.Size = New System.Drawing.Size(82, 13)
    Me.lblTelCasa.TabIndex = 25
    Me.lblTelCasa.Text = "Teléfono Casa :"
    '
    'lblMunicipio
    '
    Me.lblMunicipio.AutoSize = True
    Me.lblMunicipio.Location = New System.Drawing.Point(298, 268)
    Me.lblMunicipio.Name = "lblMunicipio"
    Me.lblMunicipio.Size = New System.Drawing.Size(126, 13)
    Me.lblMunicipio.TabIndex = 23
    Me.lblMunicipio.Text = "Municipio/Demarcación :"
    '
    'lblEntidadFederativa
    '
    Me.lblEntidadFederativa.AutoSize = True
    Me.lblEntidadFederativa.Location = New System.Drawing.Point(6, 268)
    Me.lblEntidadFederativa.Name = "lblEntidadFederativa"
    Me.lblEntidadFederativa.Size = New System.Drawing.Size(102, 13)
    Me.lblEntidadFederativa.TabIndex = 21
    Me.lblEntidadFederativa.Text = "Entidad Federativa :"
    '
    'lbLColonia
    '
    Me.lbLColonia.AutoSize = True
    Me.lbLColonia.Location = New System.Drawing.Point(6, 238)
    Me.lbLColonia.Name = "lbLColonia"
    Me.lbLColonia.Size = New System.Drawing.Size(48, 13)
    Me.lbLColonia.TabIndex = 19
    Me.lbLColonia.Text = "Colonia :"
    '
    'lblCP
    '
    Me.lblCP.AutoSize = True
    Me.lblCP.Location = New System.Drawing.Point(501, 213)
    Me.lblCP.Name = "lblCP"
    Me.lblCP.Size = New System.Drawing.Size(33, 13)
    Me.lblCP.TabIndex = 17
    Me.lblCP.Text = "C.P. :"
    '
    'lblNumInterior
    '
    Me.lblNumInterior.AutoSize = True
    Me.lblNumInterior.Location = New System.Drawing.Point(300, 213)
    Me.lblNumInterior.Name = "lblNumInterior"
    Me.lblNumInterior.Size = New System.Drawing.Size(48, 13)
    Me.lblNumInterior.TabIndex = 15
    Me.lblNumInterior.Text = "No. Int. :"
    '
    'lblNumExterior
    '
    Me.lblNumExterior.AutoSize = True
    Me.lblNumExterior.Location = New System.Drawing.Point(6, 208)
    Me.lblNumExterior.Name = "lblNumExterior"
    Me.lblNumExterior.Size = New System.Drawing.Size(51, 13)
    Me.lblNumExterior.TabIndex = 13
    Me.lblNumExterior.Text = "No. Ext. :"
    '
    'lblCalle
    '
    Me.lblCalle.AutoSize = True
    Me.lblCalle.Location = New System.Drawing.Point(6, 176)
    Me.lblCalle.Name = "lblCalle"
    Me.lblCalle.Size = New System.Drawing.Size(36, 13)
    Me.lblCalle.TabIndex = 11
    Me.lblCalle.Text = "Calle :"
    '
    'lblCurp
    '
    Me.lblCurp.AutoSize = True
    Me.lblCurp.Location = New System.Drawing.Point(6, 114)
    Me.lblCurp.Name = "lblCurp"
    Me.lblCurp.Size = New System.Drawing.Size(52, 13)
    Me.lblCurp.TabIndex = 8
    Me.lblCurp.Text = "C.U.R.P :"
    '
    'lblNombre
    '
    Me.lblNombre.AutoSize = True
    Me.lblNombre.Location = New System.Drawing.Point(6, 84)
    Me.lblNombre.Name = "lblNombre"
    Me.lblNombre.Size = New System.Drawing.Size(50, 13)
    Me.lblNombre.TabIndex = 6
    Me.lblNombre.Text = "Nombre :"
    '
    'lbApellidoMaterno
    '
    Me.lbApellidoMaterno.AutoSize = True
    Me.lbApellidoMaterno.Location = New System.Drawing.Point(241, 56)
    Me.lbApellidoMaterno.Name = "lbApellidoMaterno"
    Me.lbApellidoMaterno.Size = New System.Drawing.Size(92, 13)
    Me.lbApellidoMaterno.TabIndex = 4
    Me.lbApellidoMaterno.Text = "Apellido Materno :"
    '
    'lblApellidoPaterno
    '
    Me.lblApellidoPaterno.AutoSize = True
    Me.lblApellidoPaterno.Location = New System.Drawing.Point(6, 54)
    Me.lblApellidoPaterno.Name = "lblApellidoPaterno"
    Me.lblApellidoPaterno.Size = New System.Drawing.Size(90, 13)
    Me.lblApellidoPaterno.TabIndex = 2
    Me.lblApellidoPaterno.Text = "Apellido Paterno :"
    '
    'lblCvePersonaAutorizada
    '
    Me.lblCvePersonaAutorizada.AutoSize = True
    Me.lblCvePersonaAutorizada.Location = New System.Drawing.Point(6, 16)
    Me.lblCvePersonaAutorizada.Name = "lblCvePersonaAutorizada"
    Me.lblCvePersonaAutorizada.Size = New System.Drawing.Size(130, 13)
    Me.lblCvePersonaAutorizada.TabIndex = 0
    Me.lblCvePersonaAutorizada.Text = "Cve. Persona Autorizada :"
    '
    'btnAceptar
    '
    Me.btnAceptar.Location = New System.Drawing.Point(446, 455)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(76, 23)
    Me.btnAceptar.TabIndex = 3
    Me.btnAceptar.Text = "&Aceptar"
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'btnCancelar
    '
    Me.btnCancelar.Location = New System.Drawing.Point(546, 455)
    Me.btnCancelar.Name = "btnCancelar"
    Me.btnCancelar.Size = New System.Drawing.Size(76, 23)
    Me.btnCancelar.TabIndex = 4
    Me.btnCancelar.Text = "&Cancelar"
    Me.btnCancelar.UseVisualStyleBackColor = True
    '
    'gbHuellaDigital
    '
    Me.gbHuellaDigital.Controls.Add(Me.bntCancelar)
    Me.gbHuellaDigital.Controls.Add(Me.btnEnrolar)
    Me.gbHuellaDigital.Controls.Add(Me.btnEliminar)
    Me.gbHuellaDigital.Controls.Add(Me.btnCapturarHuella)
    Me.gbHuellaDigital.Controls.Add(Me.btnModificar)
    Me.gbHuellaDigital.Controls.Add(Me.dgvHuella)
    Me.gbHuellaDigital.Controls.Add(Me.GroupBox1)
    Me.gbHuellaDigital.Location = New System.Drawing.Point(3, 20)
    Me.gbHuellaDigital.Name = "gbHuellaDigital"
    Me.gbHuellaDigital.Size = New System.Drawing.Size(651, 331)
    Me.gbHuellaDigital.TabIndex = 1
    Me.gbHuellaDigital.TabStop = False
    Me.gbHuellaDigital.Text = "Huella Digital Personas Autorizadas"
    '
    'bntCancelar
    '
    Me.bntCancelar.Location = New System.Drawing.Point(552, 278)
    Me.bntCancelar.Name = "bntCancelar"
    Me.bntCancelar.Size = New System.Drawing.Size(75, 23)
    Me.bntCancelar.TabIndex = 38
    Me.bntCancelar.Text = "Cancelar"
    Me.bntCancelar.UseVisualStyleBackColor = True
    '
    'btnEnrolar
    '
    Me.btnEnrolar.Location = New System.Drawing.Point(6, 278)
    Me.btnEnrolar.Name = "btnEnrolar"
    Me.btnEnrolar.Size = New System.Drawing.Size(75, 23)
    Me.btnEnrolar.TabIndex = 5
    Me.btnEnrolar.Text = "Agregar"
    Me.btnEnrolar.UseVisualStyleBackColor = True
    '
    'btnEliminar
    '
    Me.btnEliminar.Location = New System.Drawing.Point(174, 278)
    Me.btnEliminar.Name = "btnEliminar"
    Me.btnEliminar.Size = New System.Drawing.Size(75, 23)
    Me.btnEliminar.TabIndex = 37
    Me.btnEliminar.Text = "Eliminar"
    Me.btnEliminar.UseVisualStyleBackColor = True
    '
    'btnCapturarHuella
    '
    Me.btnCapturarHuella.Location = New System.Drawing.Point(471, 278)
    Me.btnCapturarHuella.Name = "btnCapturarHuella"
    Me.btnCapturarHuella.Size = New System.Drawing.Size(75, 23)
    Me.btnCapturarHuella.TabIndex = 6
    Me.btnCapturarHuella.Text = "Aceptar"
    Me.btnCapturarHuella.UseVisualStyleBackColor = True
    Me.btnCapturarHuella.Visible = False
    '
    'btnModificar
    '
    Me.btnModificar.Location = New System.Drawing.Point(91, 278)
    Me.btnModificar.Name = "btnModificar"
    Me.btnModificar.Size = New System.Drawing.Size(75, 23)
    Me.btnModificar.TabIndex = 36
    Me.btnModificar.Text = "Modificar"
    Me.btnModificar.UseVisualStyleBackColor = True
    '
    'dgvHuella
    '
    Me.dgvHuella.AllowUserToAddRows = False
    Me.dgvHuella.AllowUserToDeleteRows = False
    Me.dgvHuella.AllowUserToOrderColumns = True
    Me.dgvHuella.AllowUserToResizeRows = False
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvHuella.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.dgvHuella.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvHuella.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn31, Me.FechaRegistro, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn34, Me.DataGridViewTextBoxColumn35})
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.dgvHuella.DefaultCellStyle = DataGridViewCellStyle2
    Me.dgvHuella.Location = New System.Drawing.Point(6, 28)
    Me.dgvHuella.Name = "dgvHuella"
    Me.dgvHuella.ReadOnly = True
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvHuella.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
    Me.dgvHuella.Size = New System.Drawing.Size(243, 244)
    Me.dgvHuella.TabIndex = 35
    '
    'DataGridViewTextBoxColumn26
    '
    Me.DataGridViewTextBoxColumn26.HeaderText = "AccionRegistro"
    Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
    Me.DataGridViewTextBoxColumn26.ReadOnly = True
    Me.DataGridViewTextBoxColumn26.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewTextBoxColumn26.Visible = False
    Me.DataGridViewTextBoxColumn26.Width = 5
    '
    'DataGridViewTextBoxColumn30
    '
    Me.DataGridViewTextBoxColumn30.HeaderText = "CURP"
    Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
    Me.DataGridViewTextBoxColumn30.ReadOnly = True
    Me.DataGridViewTextBoxColumn30.Visible = False
    Me.DataGridViewTextBoxColumn30.Width = 50
    '
    'DataGridViewTextBoxColumn31
    '
    Me.DataGridViewTextBoxColumn31.HeaderText = "Huella"
    Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
    Me.DataGridViewTextBoxColumn31.ReadOnly = True
    Me.DataGridViewTextBoxColumn31.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewTextBoxColumn31.Visible = False
    Me.DataGridViewTextBoxColumn31.Width = 5
    '
    'FechaRegistro
    '
    Me.FechaRegistro.HeaderText = "FechaRegistro"
    Me.FechaRegistro.Name = "FechaRegistro"
    Me.FechaRegistro.ReadOnly = True
    Me.FechaRegistro.Visible = False
    '
    'DataGridViewTextBoxColumn32
    '
    Me.DataGridViewTextBoxColumn32.HeaderText = "cveMano"
    Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
    Me.DataGridViewTextBoxColumn32.ReadOnly = True
    Me.DataGridViewTextBoxColumn32.Visible = False
    Me.DataGridViewTextBoxColumn32.Width = 200
    '
    'DataGridViewTextBoxColumn33
    '
    Me.DataGridViewTextBoxColumn33.HeaderText = "cveDedo"
    Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
    Me.DataGridViewTextBoxColumn33.ReadOnly = True
    Me.DataGridViewTextBoxColumn33.Visible = False
    Me.DataGridViewTextBoxColumn33.Width = 480
    '
    'DataGridViewTextBoxColumn34
    '
    Me.DataGridViewTextBoxColumn34.HeaderText = "Mano"
    Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
    Me.DataGridViewTextBoxColumn34.ReadOnly = True
    Me.DataGridViewTextBoxColumn34.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    '
    'DataGridViewTextBoxColumn35
    '
    Me.DataGridViewTextBoxColumn35.HeaderText = "Dedo"
    Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
    Me.DataGridViewTextBoxColumn35.ReadOnly = True
    Me.DataGridViewTextBoxColumn35.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.pbHuella)
    Me.GroupBox1.Controls.Add(Me.lblMensajeHuella)
    Me.GroupBox1.Controls.Add(Me.txtResultadoHuella)
    Me.GroupBox1.Controls.Add(Me.pbDedoSeleccionado)
    Me.GroupBox1.Controls.Add(Me.cboMano)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Controls.Add(Me.cboDedo)
    Me.GroupBox1.Location = New System.Drawing.Point(275, 19)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(352, 253)
    Me.GroupBox1.TabIndex = 34
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Huella Digital"
    '
    'pbHuella
    '
    Me.pbHuella.BackColor = System.Drawing.SystemColors.ButtonHighlight
    Me.pbHuella.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pbHuella.BoundingRectColor = System.Drawing.Color.Red
    Me.pbHuella.Location = New System.Drawing.Point(20, 25)
    Me.pbHuella.MinutiaColor = System.Drawing.Color.Red
    Me.pbHuella.Name = "pbHuella"
    Me.pbHuella.NeighborMinutiaColor = System.Drawing.Color.Orange
    Me.pbHuella.ResultImageColor = System.Drawing.Color.Green
    Me.pbHuella.SelectedMinutiaColor = System.Drawing.Color.Magenta
    Me.pbHuella.SelectedSingularPointColor = System.Drawing.Color.Magenta
    Me.pbHuella.SingularPointColor = System.Drawing.Color.Red
    Me.pbHuella.Size = New System.Drawing.Size(100, 100)
    Me.pbHuella.TabIndex = 33
    Me.pbHuella.TreeColor = System.Drawing.Color.Crimson
    Me.pbHuella.TreeMinutiaNumberDiplayFormat = CType(0, Neurotec.Biometrics.Gui.MinutiaNumberDiplayFormat)
    Me.pbHuella.TreeMinutiaNumberFont = New System.Drawing.Font("Arial", 10.0!)
    Me.pbHuella.TreeWidth = 2.0R
    '
    'lblMensajeHuella
    '
    Me.lblMensajeHuella.ForeColor = System.Drawing.Color.Blue
    Me.lblMensajeHuella.Location = New System.Drawing.Point(-77, 220)
    Me.lblMensajeHuella.Name = "lblMensajeHuella"
    Me.lblMensajeHuella.Size = New System.Drawing.Size(350, 24)
    Me.lblMensajeHuella.TabIndex = 4
    Me.lblMensajeHuella.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lblMensajeHuella.Visible = False
    '
    'txtResultadoHuella
    '
    Me.txtResultadoHuella.BackColor = System.Drawing.Color.White
    Me.txtResultadoHuella.Enabled = False
    Me.txtResultadoHuella.Location = New System.Drawing.Point(20, 154)
    Me.txtResultadoHuella.Name = "txtResultadoHuella"
    Me.txtResultadoHuella.ReadOnly = True
    Me.txtResultadoHuella.Size = New System.Drawing.Size(21, 20)
    Me.txtResultadoHuella.TabIndex = 7
    Me.txtResultadoHuella.Visible = False
    '
    'pbDedoSeleccionado
    '
    Me.pbDedoSeleccionado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.pbDedoSeleccionado.Location = New System.Drawing.Point(155, 25)
    Me.pbDedoSeleccionado.Name = "pbDedoSeleccionado"
    Me.pbDedoSeleccionado.Size = New System.Drawing.Size(150, 100)
    Me.pbDedoSeleccionado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.pbDedoSeleccionado.TabIndex = 28
    Me.pbDedoSeleccionado.TabStop = False
    Me.pbDedoSeleccionado.Visible = False
    '
    'cboMano
    '
    Me.cboMano.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboMano.FormattingEnabled = True
    Me.cboMano.Items.AddRange(New Object() {"-- Seleccione mano --", "Derecha", "Izquierda"})
    Me.cboMano.Location = New System.Drawing.Point(155, 146)
    Me.cboMano.Name = "cboMano"
    Me.cboMano.Size = New System.Drawing.Size(140, 21)
    Me.cboMano.TabIndex = 1
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(83, 154)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(34, 13)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "Mano"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(83, 207)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(33, 13)
    Me.Label3.TabIndex = 2
    Me.Label3.Text = "Dedo"
    '
    'cboDedo
    '
    Me.cboDedo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboDedo.FormattingEnabled = True
    Me.cboDedo.Items.AddRange(New Object() {"-- Seleccione dedo --", "Pulgar", "Indice", "Medio o mayor", "Anular", "Meñique"})
    Me.cboDedo.Location = New System.Drawing.Point(155, 196)
    Me.cboDedo.Name = "cboDedo"
    Me.cboDedo.Size = New System.Drawing.Size(140, 21)
    Me.cboDedo.TabIndex = 3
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
    Me.txtEstadoLector.Location = New System.Drawing.Point(68, 465)
    Me.txtEstadoLector.Name = "txtEstadoLector"
    Me.txtEstadoLector.Size = New System.Drawing.Size(155, 13)
    Me.txtEstadoLector.TabIndex = 2
    Me.txtEstadoLector.Text = "Lector de huella  no detectado."
    '
    'pbEstadoHuella
    '
    Me.pbEstadoHuella.Location = New System.Drawing.Point(18, 448)
    Me.pbEstadoHuella.Name = "pbEstadoHuella"
    Me.pbEstadoHuella.Size = New System.Drawing.Size(30, 30)
    Me.pbEstadoHuella.TabIndex = 14
    Me.pbEstadoHuella.TabStop = False
    '
    'ilEstadoHuella
    '
    Me.ilEstadoHuella.ImageStream = CType(resources.GetObject("ilEstadoHuella.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ilEstadoHuella.TransparentColor = System.Drawing.Color.Transparent
    Me.ilEstadoHuella.Images.SetKeyName(0, "HuellaInactiva.jpg")
    Me.ilEstadoHuella.Images.SetKeyName(1, "HuellaActiva.jpg")
    '
    'TbControlPersonasA
    '
    Me.TbControlPersonasA.Controls.Add(Me.TabPage1)
    Me.TbControlPersonasA.Controls.Add(Me.TabPage2)
    Me.TbControlPersonasA.Location = New System.Drawing.Point(12, 12)
    Me.TbControlPersonasA.Name = "TbControlPersonasA"
    Me.TbControlPersonasA.SelectedIndex = 0
    Me.TbControlPersonasA.Size = New System.Drawing.Size(668, 430)
    Me.TbControlPersonasA.TabIndex = 15
    '
    'TabPage1
    '
    Me.TabPage1.BackColor = System.Drawing.Color.White
    Me.TabPage1.Controls.Add(Me.gbPersonaAutorizada)
    Me.TabPage1.Location = New System.Drawing.Point(4, 22)
    Me.TabPage1.Name = "TabPage1"
    Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage1.Size = New System.Drawing.Size(660, 404)
    Me.TabPage1.TabIndex = 0
    Me.TabPage1.Text = "Datos Generales"
    Me.TabPage1.UseVisualStyleBackColor = True
    '
    'TabPage2
    '
    Me.TabPage2.BackColor = System.Drawing.Color.White
    Me.TabPage2.Controls.Add(Me.gbHuellaDigital)
    Me.TabPage2.Location = New System.Drawing.Point(4, 22)
    Me.TabPage2.Name = "TabPage2"
    Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.TabPage2.Size = New System.Drawing.Size(660, 404)
    Me.TabPage2.TabIndex = 1
    Me.TabPage2.Text = "Huella Autorizado"
    Me.TabPage2.UseVisualStyleBackColor = True
    '
    'frmDetalleAutorizado
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(700, 496)
    Me.Controls.Add(Me.TbControlPersonasA)
    Me.Controls.Add(Me.txtEstadoLector)
    Me.Controls.Add(Me.pbEstadoHuella)
    Me.Controls.Add(Me.btnCancelar)
    Me.Controls.Add(Me.btnAceptar)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmDetalleAutorizado"
    Me.Text = "Persona Autorizada"
    Me.gbPersonaAutorizada.ResumeLayout(False)
    Me.gbPersonaAutorizada.PerformLayout()
    CType(Me.picAutorizado, System.ComponentModel.ISupportInitialize).EndInit()
    Me.gbHuellaDigital.ResumeLayout(False)
    CType(Me.dgvHuella, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.pbDedoSeleccionado, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pbEstadoHuella, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TbControlPersonasA.ResumeLayout(False)
    Me.TabPage1.ResumeLayout(False)
    Me.TabPage2.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents gbPersonaAutorizada As System.Windows.Forms.GroupBox
  Friend WithEvents lblCvePersonaAutorizada As System.Windows.Forms.Label
  Friend WithEvents lblApellidoPaterno As System.Windows.Forms.Label
  Friend WithEvents lbApellidoMaterno As System.Windows.Forms.Label
  Friend WithEvents lblNombre As System.Windows.Forms.Label
  Friend WithEvents lblCurp As System.Windows.Forms.Label
  Friend WithEvents lblCalle As System.Windows.Forms.Label
  Friend WithEvents lblNumExterior As System.Windows.Forms.Label
  Friend WithEvents lblNumInterior As System.Windows.Forms.Label
  Friend WithEvents lblCP As System.Windows.Forms.Label
  Friend WithEvents lbLColonia As System.Windows.Forms.Label
  Friend WithEvents lblEntidadFederativa As System.Windows.Forms.Label
  Friend WithEvents lblMunicipio As System.Windows.Forms.Label
  Friend WithEvents lblTelCasa As System.Windows.Forms.Label
  Friend WithEvents lblTelTrabajo As System.Windows.Forms.Label
  Friend WithEvents lblExtension As System.Windows.Forms.Label
  Friend WithEvents txtCvePersonaAutorizada As IxdeVio.TextValidator
  Friend WithEvents txtApellidoPaterno As IxdeVio.TextValidator
  Friend WithEvents txtApellidoMaterno As IxdeVio.TextValidator
  Friend WithEvents txtNombre As IxdeVio.TextValidator
  Friend WithEvents txtCurp As IxdeVio.TextValidator
  Friend WithEvents txtCalle As IxdeVio.TextValidator
  Friend WithEvents txtNumExterior As IxdeVio.TextValidator
  Friend WithEvents txtNumInterior As IxdeVio.TextValidator
  Friend WithEvents txtCP As IxdeVio.TextValidator
  Friend WithEvents txtColonia As IxdeVio.TextValidator
  Friend WithEvents cbEntidadFederativa As System.Windows.Forms.ComboBox
  Friend WithEvents cbMunicipio As System.Windows.Forms.ComboBox
  Friend WithEvents txtTelCasa As IxdeVio.TextValidator
  Friend WithEvents txtTelTrabajo As IxdeVio.TextValidator
  Friend WithEvents txtExtension As IxdeVio.TextValidator
  Friend WithEvents btnFotoAutorizado As System.Windows.Forms.Button
  Friend WithEvents picAutorizado As System.Windows.Forms.PictureBox
  Friend WithEvents btnAceptar As System.Windows.Forms.Button
  Friend WithEvents btnCancelar As System.Windows.Forms.Button
  Friend WithEvents gbHuellaDigital As System.Windows.Forms.GroupBox
  Friend WithEvents ilHuella As System.Windows.Forms.ImageList
  Friend WithEvents pbDedoSeleccionado As System.Windows.Forms.PictureBox
  Friend WithEvents cboDedo As System.Windows.Forms.ComboBox
  Friend WithEvents cboMano As System.Windows.Forms.ComboBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents btnCapturarHuella As System.Windows.Forms.Button
  Friend WithEvents txtResultadoHuella As System.Windows.Forms.TextBox
  Friend WithEvents btnEnrolar As System.Windows.Forms.Button
  Friend WithEvents lblMensajeHuella As System.Windows.Forms.Label
  Friend WithEvents txtEstadoLector As System.Windows.Forms.Label
  Friend WithEvents pbEstadoHuella As System.Windows.Forms.PictureBox
  Friend WithEvents ilEstadoHuella As System.Windows.Forms.ImageList
  Friend WithEvents TbControlPersonasA As System.Windows.Forms.TabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents dgvHuella As System.Windows.Forms.DataGridView
  Friend WithEvents btnEliminar As System.Windows.Forms.Button
  Friend WithEvents btnModificar As System.Windows.Forms.Button
  Friend WithEvents bntCancelar As System.Windows.Forms.Button
  Friend WithEvents pbHuella As Neurotec.Biometrics.Gui.NFingerView
  Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn30 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn31 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents FechaRegistro As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn32 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn33 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn34 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn35 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
