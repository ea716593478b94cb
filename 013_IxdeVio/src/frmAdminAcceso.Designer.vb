<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminAcceso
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdminAcceso))
        Me.tcAcceso = New System.Windows.Forms.TabControl()
        Me.tbPerfiles = New System.Windows.Forms.TabPage()
        Me.gbAgregarPerfiles = New System.Windows.Forms.GroupBox()
        Me.dgvPerfiles = New System.Windows.Forms.DataGridView()
        Me.sDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkExpira = New System.Windows.Forms.CheckBox()
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.tbPrivilegios = New System.Windows.Forms.TabPage()
        Me.gbPrivilegios = New System.Windows.Forms.GroupBox()
        Me.dgvPrivilegios = New System.Windows.Forms.DataGridView()
        Me.sDescripcionPerfil = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescripcionPermiso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbPermisos = New System.Windows.Forms.ComboBox()
        Me.cmbPerfiles = New System.Windows.Forms.ComboBox()
        Me.lblPermiso = New System.Windows.Forms.Label()
        Me.lblPerfil = New System.Windows.Forms.Label()
        Me.tbPersonas = New System.Windows.Forms.TabPage()
        Me.gbPersonas = New System.Windows.Forms.GroupBox()
        Me.btnBuscarPersona = New System.Windows.Forms.Button()
        Me.dtFechaAltaPersona = New System.Windows.Forms.DateTimePicker()
        Me.txtEmailPersona = New IxdeVio.TextValidator(Me.components)
        Me.txtAMaternoPersona = New IxdeVio.TextValidator(Me.components)
        Me.txtAPaternoPersona = New IxdeVio.TextValidator(Me.components)
        Me.txtNombrePersona = New IxdeVio.TextValidator(Me.components)
        Me.txtOIDPersona = New IxdeVio.TextValidator(Me.components)
        Me.lblFechaAltaPersona = New System.Windows.Forms.Label()
        Me.lblEMailPersona = New System.Windows.Forms.Label()
        Me.lblAMaternoPersona = New System.Windows.Forms.Label()
        Me.lblAPaternoPersona = New System.Windows.Forms.Label()
        Me.lblNombrePersona = New System.Windows.Forms.Label()
        Me.lblClavePersona = New System.Windows.Forms.Label()
        Me.tbAsignacion = New System.Windows.Forms.TabPage()
        Me.gbAsignacion = New System.Windows.Forms.GroupBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.dtpExpPwd = New System.Windows.Forms.DateTimePicker()
        Me.txtPwd2 = New IxdeVio.TextValidator(Me.components)
        Me.txtPwd = New IxdeVio.TextValidator(Me.components)
        Me.txtLogin = New IxdeVio.TextValidator(Me.components)
        Me.cboPerfil = New System.Windows.Forms.ComboBox()
        Me.cboPersona = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.tcAcceso.SuspendLayout
        Me.tbPerfiles.SuspendLayout
        Me.gbAgregarPerfiles.SuspendLayout
        CType(Me.dgvPerfiles,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tbPrivilegios.SuspendLayout
        Me.gbPrivilegios.SuspendLayout
        CType(Me.dgvPrivilegios,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tbPersonas.SuspendLayout
        Me.gbPersonas.SuspendLayout
        Me.tbAsignacion.SuspendLayout
        Me.gbAsignacion.SuspendLayout
        Me.SuspendLayout
        '
        'tcAcceso
        '
        Me.tcAcceso.Controls.Add(Me.tbPerfiles)
        Me.tcAcceso.Controls.Add(Me.tbPrivilegios)
        Me.tcAcceso.Controls.Add(Me.tbPersonas)
        Me.tcAcceso.Controls.Add(Me.tbAsignacion)
        Me.tcAcceso.Location = New System.Drawing.Point(2, 2)
        Me.tcAcceso.Name = "tcAcceso"
        Me.tcAcceso.SelectedIndex = 0
        Me.tcAcceso.Size = New System.Drawing.Size(512, 349)
        Me.tcAcceso.TabIndex = 0
        '
        'tbPerfiles
        '
        Me.tbPerfiles.BackColor = System.Drawing.Color.White
        Me.tbPerfiles.Controls.Add(Me.gbAgregarPerfiles)
        Me.tbPerfiles.Location = New System.Drawing.Point(4, 22)
        Me.tbPerfiles.Name = "tbPerfiles"
        Me.tbPerfiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPerfiles.Size = New System.Drawing.Size(504, 323)
        Me.tbPerfiles.TabIndex = 0
        Me.tbPerfiles.Text = "Perfiles"
        Me.tbPerfiles.UseVisualStyleBackColor = true
        '
        'gbAgregarPerfiles
        '
        Me.gbAgregarPerfiles.Controls.Add(Me.dgvPerfiles)
        Me.gbAgregarPerfiles.Controls.Add(Me.chkExpira)
        Me.gbAgregarPerfiles.Controls.Add(Me.txtNombre)
        Me.gbAgregarPerfiles.Controls.Add(Me.lblNombre)
        Me.gbAgregarPerfiles.Location = New System.Drawing.Point(6, 6)
        Me.gbAgregarPerfiles.Name = "gbAgregarPerfiles"
        Me.gbAgregarPerfiles.Size = New System.Drawing.Size(492, 311)
        Me.gbAgregarPerfiles.TabIndex = 0
        Me.gbAgregarPerfiles.TabStop = false
        Me.gbAgregarPerfiles.Text = "Agregar Perfiles"
        '
        'dgvPerfiles
        '
        Me.dgvPerfiles.AllowUserToAddRows = false
        Me.dgvPerfiles.AllowUserToDeleteRows = false
        Me.dgvPerfiles.AllowUserToOrderColumns = true
        Me.dgvPerfiles.AllowUserToResizeRows = false
        Me.dgvPerfiles.AutoGenerateColumns = false
        Me.dgvPerfiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPerfiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sDescripcion})
        Me.dgvPerfiles.Location = New System.Drawing.Point(9, 69)
        Me.dgvPerfiles.Name = "dgvPerfiles"
        Me.dgvPerfiles.ReadOnly = true
        Me.dgvPerfiles.Size = New System.Drawing.Size(477, 236)
        Me.dgvPerfiles.TabIndex = 3
        '
        'sDescripcion
        '
        Me.sDescripcion.HeaderText = "Perfil"
        Me.sDescripcion.Name = "sDescripcion"
        Me.sDescripcion.ReadOnly = true
        Me.sDescripcion.Width = 150
        '
        'chkExpira
        '
        Me.chkExpira.AutoSize = true
        Me.chkExpira.Location = New System.Drawing.Point(59, 46)
        Me.chkExpira.Name = "chkExpira"
        Me.chkExpira.Size = New System.Drawing.Size(113, 17)
        Me.chkExpira.TabIndex = 2
        Me.chkExpira.Text = "El rol nunca expira"
        Me.chkExpira.UseVisualStyleBackColor = true
        Me.chkExpira.Visible = false
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(59, 20)
        Me.txtNombre.MaskSize = 30
        Me.txtNombre.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNombre.MaxLength = 30
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Pattern = Nothing
        Me.txtNombre.Requerido = false
        Me.txtNombre.Size = New System.Drawing.Size(350, 20)
        Me.txtNombre.TabIndex = 1
        Me.txtNombre.UpperCase = "True"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = true
        Me.lblNombre.Location = New System.Drawing.Point(6, 20)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(47, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre:"
        '
        'tbPrivilegios
        '
        Me.tbPrivilegios.BackColor = System.Drawing.Color.White
        Me.tbPrivilegios.Controls.Add(Me.gbPrivilegios)
        Me.tbPrivilegios.Location = New System.Drawing.Point(4, 22)
        Me.tbPrivilegios.Name = "tbPrivilegios"
        Me.tbPrivilegios.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPrivilegios.Size = New System.Drawing.Size(504, 323)
        Me.tbPrivilegios.TabIndex = 1
        Me.tbPrivilegios.Text = "Privilegios"
        Me.tbPrivilegios.UseVisualStyleBackColor = true
        '
        'gbPrivilegios
        '
        Me.gbPrivilegios.Controls.Add(Me.dgvPrivilegios)
        Me.gbPrivilegios.Controls.Add(Me.cmbPermisos)
        Me.gbPrivilegios.Controls.Add(Me.cmbPerfiles)
        Me.gbPrivilegios.Controls.Add(Me.lblPermiso)
        Me.gbPrivilegios.Controls.Add(Me.lblPerfil)
        Me.gbPrivilegios.Location = New System.Drawing.Point(8, 8)
        Me.gbPrivilegios.Name = "gbPrivilegios"
        Me.gbPrivilegios.Size = New System.Drawing.Size(496, 312)
        Me.gbPrivilegios.TabIndex = 0
        Me.gbPrivilegios.TabStop = false
        Me.gbPrivilegios.Text = "Asignación de Privilegios"
        '
        'dgvPrivilegios
        '
        Me.dgvPrivilegios.AllowUserToAddRows = false
        Me.dgvPrivilegios.AllowUserToDeleteRows = false
        Me.dgvPrivilegios.AllowUserToOrderColumns = true
        Me.dgvPrivilegios.AllowUserToResizeRows = false
        Me.dgvPrivilegios.AutoGenerateColumns = false
        Me.dgvPrivilegios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPrivilegios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sDescripcionPerfil, Me.sDescripcionPermiso})
        Me.dgvPrivilegios.Location = New System.Drawing.Point(8, 72)
        Me.dgvPrivilegios.Name = "dgvPrivilegios"
        Me.dgvPrivilegios.ReadOnly = true
        Me.dgvPrivilegios.Size = New System.Drawing.Size(480, 232)
        Me.dgvPrivilegios.TabIndex = 4
        '
        'sDescripcionPerfil
        '
        Me.sDescripcionPerfil.HeaderText = "Perfil"
        Me.sDescripcionPerfil.Name = "sDescripcionPerfil"
        Me.sDescripcionPerfil.ReadOnly = true
        '
        'sDescripcionPermiso
        '
        Me.sDescripcionPermiso.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.sDescripcionPermiso.HeaderText = "Permiso"
        Me.sDescripcionPermiso.Name = "sDescripcionPermiso"
        Me.sDescripcionPermiso.ReadOnly = true
        '
        'cmbPermisos
        '
        Me.cmbPermisos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermisos.FormattingEnabled = true
        Me.cmbPermisos.Location = New System.Drawing.Point(72, 48)
        Me.cmbPermisos.Name = "cmbPermisos"
        Me.cmbPermisos.Size = New System.Drawing.Size(352, 21)
        Me.cmbPermisos.TabIndex = 3
        '
        'cmbPerfiles
        '
        Me.cmbPerfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPerfiles.FormattingEnabled = true
        Me.cmbPerfiles.Location = New System.Drawing.Point(72, 24)
        Me.cmbPerfiles.Name = "cmbPerfiles"
        Me.cmbPerfiles.Size = New System.Drawing.Size(352, 21)
        Me.cmbPerfiles.TabIndex = 1
        '
        'lblPermiso
        '
        Me.lblPermiso.AutoSize = true
        Me.lblPermiso.Location = New System.Drawing.Point(16, 48)
        Me.lblPermiso.Name = "lblPermiso"
        Me.lblPermiso.Size = New System.Drawing.Size(50, 13)
        Me.lblPermiso.TabIndex = 2
        Me.lblPermiso.Text = "Permiso :"
        '
        'lblPerfil
        '
        Me.lblPerfil.AutoSize = true
        Me.lblPerfil.Location = New System.Drawing.Point(16, 24)
        Me.lblPerfil.Name = "lblPerfil"
        Me.lblPerfil.Size = New System.Drawing.Size(36, 13)
        Me.lblPerfil.TabIndex = 0
        Me.lblPerfil.Text = "Perfil :"
        '
        'tbPersonas
        '
        Me.tbPersonas.BackColor = System.Drawing.Color.White
        Me.tbPersonas.Controls.Add(Me.gbPersonas)
        Me.tbPersonas.Location = New System.Drawing.Point(4, 22)
        Me.tbPersonas.Name = "tbPersonas"
        Me.tbPersonas.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPersonas.Size = New System.Drawing.Size(504, 323)
        Me.tbPersonas.TabIndex = 2
        Me.tbPersonas.Text = "Personas"
        Me.tbPersonas.UseVisualStyleBackColor = true
        '
        'gbPersonas
        '
        Me.gbPersonas.Controls.Add(Me.btnBuscarPersona)
        Me.gbPersonas.Controls.Add(Me.dtFechaAltaPersona)
        Me.gbPersonas.Controls.Add(Me.txtEmailPersona)
        Me.gbPersonas.Controls.Add(Me.txtAMaternoPersona)
        Me.gbPersonas.Controls.Add(Me.txtAPaternoPersona)
        Me.gbPersonas.Controls.Add(Me.txtNombrePersona)
        Me.gbPersonas.Controls.Add(Me.txtOIDPersona)
        Me.gbPersonas.Controls.Add(Me.lblFechaAltaPersona)
        Me.gbPersonas.Controls.Add(Me.lblEMailPersona)
        Me.gbPersonas.Controls.Add(Me.lblAMaternoPersona)
        Me.gbPersonas.Controls.Add(Me.lblAPaternoPersona)
        Me.gbPersonas.Controls.Add(Me.lblNombrePersona)
        Me.gbPersonas.Controls.Add(Me.lblClavePersona)
        Me.gbPersonas.Location = New System.Drawing.Point(8, 16)
        Me.gbPersonas.Name = "gbPersonas"
        Me.gbPersonas.Size = New System.Drawing.Size(496, 200)
        Me.gbPersonas.TabIndex = 0
        Me.gbPersonas.TabStop = false
        Me.gbPersonas.Text = "Persona"
        '
        'btnBuscarPersona
        '
        Me.btnBuscarPersona.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.btnBuscarPersona.Image = CType(resources.GetObject("btnBuscarPersona.Image"),System.Drawing.Image)
        Me.btnBuscarPersona.Location = New System.Drawing.Point(431, 35)
        Me.btnBuscarPersona.Name = "btnBuscarPersona"
        Me.btnBuscarPersona.Size = New System.Drawing.Size(27, 24)
        Me.btnBuscarPersona.TabIndex = 4
        Me.btnBuscarPersona.UseVisualStyleBackColor = true
        '
        'dtFechaAltaPersona
        '
        Me.dtFechaAltaPersona.CustomFormat = ""
        Me.dtFechaAltaPersona.Enabled = false
        Me.dtFechaAltaPersona.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFechaAltaPersona.Location = New System.Drawing.Point(128, 168)
        Me.dtFechaAltaPersona.Name = "dtFechaAltaPersona"
        Me.dtFechaAltaPersona.Size = New System.Drawing.Size(96, 20)
        Me.dtFechaAltaPersona.TabIndex = 12
        '
        'txtEmailPersona
        '
        Me.txtEmailPersona.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmailPersona.Location = New System.Drawing.Point(128, 136)
        Me.txtEmailPersona.MaskSize = 60
        Me.txtEmailPersona.MaskType = IxdeVio.TextValidator.Types.Email
        Me.txtEmailPersona.MaxLength = 60
        Me.txtEmailPersona.Name = "txtEmailPersona"
        Me.txtEmailPersona.Pattern = ""
        Me.txtEmailPersona.Requerido = false
        Me.txtEmailPersona.Size = New System.Drawing.Size(288, 20)
        Me.txtEmailPersona.TabIndex = 10
        Me.txtEmailPersona.UpperCase = "True"
        '
        'txtAMaternoPersona
        '
        Me.txtAMaternoPersona.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAMaternoPersona.Location = New System.Drawing.Point(128, 104)
        Me.txtAMaternoPersona.MaskSize = 20
        Me.txtAMaternoPersona.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtAMaternoPersona.MaxLength = 20
        Me.txtAMaternoPersona.Name = "txtAMaternoPersona"
        Me.txtAMaternoPersona.Pattern = ""
        Me.txtAMaternoPersona.Requerido = false
        Me.txtAMaternoPersona.Size = New System.Drawing.Size(288, 20)
        Me.txtAMaternoPersona.TabIndex = 8
        Me.txtAMaternoPersona.UpperCase = "True"
        '
        'txtAPaternoPersona
        '
        Me.txtAPaternoPersona.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAPaternoPersona.Location = New System.Drawing.Point(128, 72)
        Me.txtAPaternoPersona.MaskSize = 20
        Me.txtAPaternoPersona.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtAPaternoPersona.MaxLength = 20
        Me.txtAPaternoPersona.Name = "txtAPaternoPersona"
        Me.txtAPaternoPersona.Pattern = ""
        Me.txtAPaternoPersona.Requerido = true
        Me.txtAPaternoPersona.Size = New System.Drawing.Size(288, 20)
        Me.txtAPaternoPersona.TabIndex = 6
        Me.txtAPaternoPersona.UpperCase = "True"
        '
        'txtNombrePersona
        '
        Me.txtNombrePersona.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombrePersona.Location = New System.Drawing.Point(128, 40)
        Me.txtNombrePersona.MaskSize = 20
        Me.txtNombrePersona.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNombrePersona.MaxLength = 20
        Me.txtNombrePersona.Name = "txtNombrePersona"
        Me.txtNombrePersona.Pattern = ""
        Me.txtNombrePersona.Requerido = true
        Me.txtNombrePersona.Size = New System.Drawing.Size(288, 20)
        Me.txtNombrePersona.TabIndex = 3
        Me.txtNombrePersona.UpperCase = "True"
        '
        'txtOIDPersona
        '
        Me.txtOIDPersona.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOIDPersona.Location = New System.Drawing.Point(128, 24)
        Me.txtOIDPersona.MaskSize = 10
        Me.txtOIDPersona.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtOIDPersona.Name = "txtOIDPersona"
        Me.txtOIDPersona.Pattern = Nothing
        Me.txtOIDPersona.ReadOnly = true
        Me.txtOIDPersona.Requerido = false
        Me.txtOIDPersona.Size = New System.Drawing.Size(88, 20)
        Me.txtOIDPersona.TabIndex = 1
        Me.txtOIDPersona.TabStop = false
        Me.txtOIDPersona.UpperCase = "True"
        Me.txtOIDPersona.Visible = false
        '
        'lblFechaAltaPersona
        '
        Me.lblFechaAltaPersona.AutoSize = true
        Me.lblFechaAltaPersona.Location = New System.Drawing.Point(16, 170)
        Me.lblFechaAltaPersona.Name = "lblFechaAltaPersona"
        Me.lblFechaAltaPersona.Size = New System.Drawing.Size(64, 13)
        Me.lblFechaAltaPersona.TabIndex = 11
        Me.lblFechaAltaPersona.Text = "Fecha Alta :"
        '
        'lblEMailPersona
        '
        Me.lblEMailPersona.AutoSize = true
        Me.lblEMailPersona.Location = New System.Drawing.Point(16, 138)
        Me.lblEMailPersona.Name = "lblEMailPersona"
        Me.lblEMailPersona.Size = New System.Drawing.Size(100, 13)
        Me.lblEMailPersona.TabIndex = 9
        Me.lblEMailPersona.Text = "Correo Electrónico :"
        '
        'lblAMaternoPersona
        '
        Me.lblAMaternoPersona.AutoSize = true
        Me.lblAMaternoPersona.Location = New System.Drawing.Point(16, 106)
        Me.lblAMaternoPersona.Name = "lblAMaternoPersona"
        Me.lblAMaternoPersona.Size = New System.Drawing.Size(92, 13)
        Me.lblAMaternoPersona.TabIndex = 7
        Me.lblAMaternoPersona.Text = "Apellido Materno :"
        '
        'lblAPaternoPersona
        '
        Me.lblAPaternoPersona.AutoSize = true
        Me.lblAPaternoPersona.Location = New System.Drawing.Point(16, 74)
        Me.lblAPaternoPersona.Name = "lblAPaternoPersona"
        Me.lblAPaternoPersona.Size = New System.Drawing.Size(87, 13)
        Me.lblAPaternoPersona.TabIndex = 5
        Me.lblAPaternoPersona.Text = "Apellido Paterno:"
        '
        'lblNombrePersona
        '
        Me.lblNombrePersona.AutoSize = true
        Me.lblNombrePersona.Location = New System.Drawing.Point(16, 42)
        Me.lblNombrePersona.Name = "lblNombrePersona"
        Me.lblNombrePersona.Size = New System.Drawing.Size(50, 13)
        Me.lblNombrePersona.TabIndex = 2
        Me.lblNombrePersona.Text = "Nombre :"
        '
        'lblClavePersona
        '
        Me.lblClavePersona.AutoSize = true
        Me.lblClavePersona.Location = New System.Drawing.Point(16, 24)
        Me.lblClavePersona.Name = "lblClavePersona"
        Me.lblClavePersona.Size = New System.Drawing.Size(40, 13)
        Me.lblClavePersona.TabIndex = 0
        Me.lblClavePersona.Text = "Clave :"
        Me.lblClavePersona.Visible = false
        '
        'tbAsignacion
        '
        Me.tbAsignacion.BackColor = System.Drawing.Color.White
        Me.tbAsignacion.Controls.Add(Me.gbAsignacion)
        Me.tbAsignacion.Location = New System.Drawing.Point(4, 22)
        Me.tbAsignacion.Name = "tbAsignacion"
        Me.tbAsignacion.Padding = New System.Windows.Forms.Padding(3)
        Me.tbAsignacion.Size = New System.Drawing.Size(504, 323)
        Me.tbAsignacion.TabIndex = 3
        Me.tbAsignacion.Text = "Asignación"
        Me.tbAsignacion.UseVisualStyleBackColor = true
        '
        'gbAsignacion
        '
        Me.gbAsignacion.AutoSize = true
        Me.gbAsignacion.Controls.Add(Me.btnBuscar)
        Me.gbAsignacion.Controls.Add(Me.dtpExpPwd)
        Me.gbAsignacion.Controls.Add(Me.txtPwd2)
        Me.gbAsignacion.Controls.Add(Me.txtPwd)
        Me.gbAsignacion.Controls.Add(Me.txtLogin)
        Me.gbAsignacion.Controls.Add(Me.cboPerfil)
        Me.gbAsignacion.Controls.Add(Me.cboPersona)
        Me.gbAsignacion.Controls.Add(Me.Label6)
        Me.gbAsignacion.Controls.Add(Me.Label5)
        Me.gbAsignacion.Controls.Add(Me.Label4)
        Me.gbAsignacion.Controls.Add(Me.Label3)
        Me.gbAsignacion.Controls.Add(Me.Label2)
        Me.gbAsignacion.Controls.Add(Me.Label1)
        Me.gbAsignacion.Location = New System.Drawing.Point(6, 6)
        Me.gbAsignacion.Name = "gbAsignacion"
        Me.gbAsignacion.Size = New System.Drawing.Size(492, 265)
        Me.gbAsignacion.TabIndex = 0
        Me.gbAsignacion.TabStop = false
        Me.gbAsignacion.Text = "Usuario"
        '
        'btnBuscar
        '
        Me.btnBuscar.BackColor = System.Drawing.Color.White
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"),System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(343, 24)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(27, 24)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.UseVisualStyleBackColor = false
        '
        'dtpExpPwd
        '
        Me.dtpExpPwd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExpPwd.Location = New System.Drawing.Point(130, 218)
        Me.dtpExpPwd.Name = "dtpExpPwd"
        Me.dtpExpPwd.Size = New System.Drawing.Size(92, 20)
        Me.dtpExpPwd.TabIndex = 12
        '
        'txtPwd2
        '
        Me.txtPwd2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPwd2.Location = New System.Drawing.Point(130, 179)
        Me.txtPwd2.MaskSize = 10
        Me.txtPwd2.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPwd2.MaxLength = 10
        Me.txtPwd2.Name = "txtPwd2"
        Me.txtPwd2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd2.Pattern = Nothing
        Me.txtPwd2.Requerido = false
        Me.txtPwd2.Size = New System.Drawing.Size(120, 20)
        Me.txtPwd2.TabIndex = 10
        Me.txtPwd2.UpperCase = "True"
        Me.txtPwd2.UseSystemPasswordChar = true
        '
        'txtPwd
        '
        Me.txtPwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPwd.Location = New System.Drawing.Point(130, 140)
        Me.txtPwd.MaskSize = 10
        Me.txtPwd.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPwd.MaxLength = 10
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Pattern = Nothing
        Me.txtPwd.Requerido = false
        Me.txtPwd.Size = New System.Drawing.Size(120, 20)
        Me.txtPwd.TabIndex = 8
        Me.txtPwd.UpperCase = "True"
        Me.txtPwd.UseSystemPasswordChar = true
        '
        'txtLogin
        '
        Me.txtLogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogin.Location = New System.Drawing.Point(130, 103)
        Me.txtLogin.MaskSize = 10
        Me.txtLogin.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtLogin.MaxLength = 10
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Pattern = Nothing
        Me.txtLogin.Requerido = false
        Me.txtLogin.Size = New System.Drawing.Size(120, 20)
        Me.txtLogin.TabIndex = 6
        Me.txtLogin.UpperCase = "True"
        '
        'cboPerfil
        '
        Me.cboPerfil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPerfil.FormattingEnabled = true
        Me.cboPerfil.Location = New System.Drawing.Point(130, 64)
        Me.cboPerfil.Name = "cboPerfil"
        Me.cboPerfil.Size = New System.Drawing.Size(212, 21)
        Me.cboPerfil.TabIndex = 4
        '
        'cboPersona
        '
        Me.cboPersona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPersona.FormattingEnabled = true
        Me.cboPersona.Location = New System.Drawing.Point(130, 25)
        Me.cboPersona.Name = "cboPersona"
        Me.cboPersona.Size = New System.Drawing.Size(212, 21)
        Me.cboPersona.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(13, 218)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 31)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Expiración de Contraseña"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(13, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Confirme Pwd : "
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(13, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Password : "
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(13, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Login : "
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(13, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Perfil : "
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(13, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Persona : "
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(155, 357)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(85, 30)
        Me.btnAgregar.TabIndex = 1
        Me.btnAgregar.Text = "&Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = true
        '
        'btnEliminar
        '
        Me.btnEliminar.Location = New System.Drawing.Point(246, 357)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(85, 30)
        Me.btnEliminar.TabIndex = 2
        Me.btnEliminar.Text = "&Eliminar"
        Me.btnEliminar.UseVisualStyleBackColor = true
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(337, 357)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(85, 30)
        Me.btnModificar.TabIndex = 3
        Me.btnModificar.Text = "&Modificar"
        Me.btnModificar.UseVisualStyleBackColor = true
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(428, 357)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(85, 30)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = true
        '
        'frmAdminAcceso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(520, 389)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnAgregar)
        Me.Controls.Add(Me.tcAcceso)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmAdminAcceso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administración de Acceso"
        Me.tcAcceso.ResumeLayout(false)
        Me.tbPerfiles.ResumeLayout(false)
        Me.gbAgregarPerfiles.ResumeLayout(false)
        Me.gbAgregarPerfiles.PerformLayout
        CType(Me.dgvPerfiles,System.ComponentModel.ISupportInitialize).EndInit
        Me.tbPrivilegios.ResumeLayout(false)
        Me.gbPrivilegios.ResumeLayout(false)
        Me.gbPrivilegios.PerformLayout
        CType(Me.dgvPrivilegios,System.ComponentModel.ISupportInitialize).EndInit
        Me.tbPersonas.ResumeLayout(false)
        Me.gbPersonas.ResumeLayout(false)
        Me.gbPersonas.PerformLayout
        Me.tbAsignacion.ResumeLayout(false)
        Me.tbAsignacion.PerformLayout
        Me.gbAsignacion.ResumeLayout(false)
        Me.gbAsignacion.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents tcAcceso As System.Windows.Forms.TabControl
    Friend WithEvents tbPerfiles As System.Windows.Forms.TabPage
    Friend WithEvents tbPrivilegios As System.Windows.Forms.TabPage
    Friend WithEvents tbPersonas As System.Windows.Forms.TabPage
    Friend WithEvents tbAsignacion As System.Windows.Forms.TabPage
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents gbAsignacion As System.Windows.Forms.GroupBox
    Friend WithEvents cboPersona As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpExpPwd As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPwd2 As IxdeVio.TextValidator
    Friend WithEvents txtPwd As IxdeVio.TextValidator
    Friend WithEvents txtLogin As IxdeVio.TextValidator
    Friend WithEvents cboPerfil As System.Windows.Forms.ComboBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents gbAgregarPerfiles As System.Windows.Forms.GroupBox
    Friend WithEvents dgvPerfiles As System.Windows.Forms.DataGridView
    Friend WithEvents chkExpira As System.Windows.Forms.CheckBox
    Friend WithEvents txtNombre As IxdeVio.TextValidator
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents dgvPrivilegios As System.Windows.Forms.DataGridView
    Friend WithEvents cmbPerfiles As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPermisos As System.Windows.Forms.ComboBox
    Friend WithEvents lblPermiso As System.Windows.Forms.Label
    Friend WithEvents lblPerfil As System.Windows.Forms.Label
    Friend WithEvents gbPrivilegios As System.Windows.Forms.GroupBox
    Friend WithEvents sDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionPerfil As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescripcionPermiso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gbPersonas As System.Windows.Forms.GroupBox
    Friend WithEvents lblClavePersona As System.Windows.Forms.Label
    Friend WithEvents lblNombrePersona As System.Windows.Forms.Label
    Friend WithEvents lblAPaternoPersona As System.Windows.Forms.Label
    Friend WithEvents lblAMaternoPersona As System.Windows.Forms.Label
    Friend WithEvents lblEMailPersona As System.Windows.Forms.Label
    Friend WithEvents lblFechaAltaPersona As System.Windows.Forms.Label
    Friend WithEvents txtOIDPersona As IxdeVio.TextValidator
    Friend WithEvents txtNombrePersona As IxdeVio.TextValidator
    Friend WithEvents txtAPaternoPersona As IxdeVio.TextValidator
    Friend WithEvents txtAMaternoPersona As IxdeVio.TextValidator
    Friend WithEvents txtEmailPersona As IxdeVio.TextValidator
    Friend WithEvents dtFechaAltaPersona As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnBuscarPersona As System.Windows.Forms.Button
End Class
