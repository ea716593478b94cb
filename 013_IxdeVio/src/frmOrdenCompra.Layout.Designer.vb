Partial Class frmOrdenCompra
    Inherits AbstractForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrdenCompra))
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.btnSalirTab2 = New System.Windows.Forms.Button
        Me.btnGenerarOrdenCompra = New System.Windows.Forms.Button
        Me.tbcOrdenesCompra = New System.Windows.Forms.TabControl
        Me.tbpGenerarOrdenesCompra = New System.Windows.Forms.TabPage
        Me.lblNoAplica = New System.Windows.Forms.Label
        Me.lblAplicado = New System.Windows.Forms.Label
        Me.lblColorOrange = New System.Windows.Forms.Label
        Me.lblColorGreen = New System.Windows.Forms.Label
        Me.btnSalirTab1 = New System.Windows.Forms.Button
        Me.gpbPeriodoMinutasDesarrolladas = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblEt1 = New System.Windows.Forms.Label
        Me.dtpFechaInicioMinutas = New System.Windows.Forms.DateTimePicker
        Me.dtpFechaFinMinutas = New System.Windows.Forms.DateTimePicker
        Me.gpbMinutasRDS = New System.Windows.Forms.GroupBox
        Me.dgvMinutasDesarrolladas = New System.Windows.Forms.DataGridView
        Me.gpbOpcionesSurtido = New System.Windows.Forms.GroupBox
        Me.rdbOpcionSurtido2 = New System.Windows.Forms.RadioButton
        Me.rdbOpcionSurtido3 = New System.Windows.Forms.RadioButton
        Me.rdbOpcionSurtido1 = New System.Windows.Forms.RadioButton
        Me.tbpCerrarOrdenesCompra = New System.Windows.Forms.TabPage
        Me.btnCerarOrdenCompra = New System.Windows.Forms.Button
        Me.lblTotalImporte = New System.Windows.Forms.Label
        Me.lblEtiquetaTotal = New System.Windows.Forms.Label
        Me.btnIniciarEdicionCantidades = New System.Windows.Forms.Button
        Me.btnCancelarEdicion = New System.Windows.Forms.Button
        Me.btnGuardarDatos = New System.Windows.Forms.Button
        Me.gpbInformacionOrdenCompra = New System.Windows.Forms.GroupBox
        Me.dgvDetalleOrdenCompra = New System.Windows.Forms.DataGridView
        Me.IdOrdenCompraDetalleColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IngredienteColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UnidadMedidaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantUtilizarLunesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantUtilizarMartesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantUtilizarMiércolesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantUtilizarJuevesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantUtilizarViernesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantTotalColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantPresentaciónColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantSurtidaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CantRecibidaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CostoUnitarioPresentacionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CostoTotalColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ObservacionesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProveedorColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.gpbGruposAlimenticios = New System.Windows.Forms.GroupBox
        Me.dgvGruposAlimenticios = New System.Windows.Forms.DataGridView
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gpbOrdenesCompra = New System.Windows.Forms.GroupBox
        Me.dgvOrdenesCompra = New System.Windows.Forms.DataGridView
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.gpbPeriodoOrdenesCompra = New System.Windows.Forms.GroupBox
        Me.lblEt2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpFechaInicioOC = New System.Windows.Forms.DateTimePicker
        Me.dtpFechaFinOC = New System.Windows.Forms.DateTimePicker
        Me.TabPage = New System.Windows.Forms.TabPage
        Me.btnAceptarProveedor = New System.Windows.Forms.Button
        Me.btnLimpiarCamposProveedor = New System.Windows.Forms.Button
        Me.btnSalirTab3 = New System.Windows.Forms.Button
        Me.lblEmpresaBuscada = New System.Windows.Forms.Label
        Me.gpbBuscadorProveedores = New System.Windows.Forms.GroupBox
        Me.txtBuscadorRFC = New TextValidator(Me.components)
        Me.btnBuscaProvvedor = New System.Windows.Forms.Button
        Me.gpbProveedores = New System.Windows.Forms.GroupBox
        Me.dgvProveedores = New System.Windows.Forms.DataGridView
        Me.gpbAccionProveedor = New System.Windows.Forms.GroupBox
        Me.btnEliminarProveedor = New System.Windows.Forms.Button
        Me.btnAgregarProveedor = New System.Windows.Forms.Button
        Me.btnModificarProveedor = New System.Windows.Forms.Button
        Me.btnConsultarProveedor = New System.Windows.Forms.Button
        Me.gpbInformacionProveedor = New System.Windows.Forms.GroupBox
        Me.txtRFC = New TextValidator(Me.components)
        Me.txtCedEmpadronamiento = New TextValidator(Me.components)
        Me.txtDomicilio = New TextValidator(Me.components)
        Me.txtGiro = New TextValidator(Me.components)
        Me.txtRepresentante = New TextValidator(Me.components)
        Me.txtEmpresa = New TextValidator(Me.components)
        Me.lblGiro = New System.Windows.Forms.Label
        Me.lblCedEmpadronamiento = New System.Windows.Forms.Label
        Me.lblRFC = New System.Windows.Forms.Label
        Me.lblDomicilio = New System.Windows.Forms.Label
        Me.lblEtRepresentante = New System.Windows.Forms.Label
        Me.lblETEmpresa = New System.Windows.Forms.Label
        Me.tbcOrdenesCompra.SuspendLayout()
        Me.tbpGenerarOrdenesCompra.SuspendLayout()
        Me.gpbPeriodoMinutasDesarrolladas.SuspendLayout()
        Me.gpbMinutasRDS.SuspendLayout()
        CType(Me.dgvMinutasDesarrolladas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbOpcionesSurtido.SuspendLayout()
        Me.tbpCerrarOrdenesCompra.SuspendLayout()
        Me.gpbInformacionOrdenCompra.SuspendLayout()
        CType(Me.dgvDetalleOrdenCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbGruposAlimenticios.SuspendLayout()
        CType(Me.dgvGruposAlimenticios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbOrdenesCompra.SuspendLayout()
        CType(Me.dgvOrdenesCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbPeriodoOrdenesCompra.SuspendLayout()
        Me.TabPage.SuspendLayout()
        Me.gpbBuscadorProveedores.SuspendLayout()
        Me.gpbProveedores.SuspendLayout()
        CType(Me.dgvProveedores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbAccionProveedor.SuspendLayout()
        Me.gpbInformacionProveedor.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSalirTab2
        '
        Me.btnSalirTab2.Location = New System.Drawing.Point(853, 555)
        Me.btnSalirTab2.Name = "btnSalirTab2"
        Me.btnSalirTab2.Size = New System.Drawing.Size(75, 23)
        Me.btnSalirTab2.TabIndex = 2
        Me.btnSalirTab2.Text = "&Salir"
        Me.btnSalirTab2.UseVisualStyleBackColor = True
        '
        'btnGenerarOrdenCompra
        '
        Me.btnGenerarOrdenCompra.Location = New System.Drawing.Point(489, 553)
        Me.btnGenerarOrdenCompra.Name = "btnGenerarOrdenCompra"
        Me.btnGenerarOrdenCompra.Size = New System.Drawing.Size(157, 23)
        Me.btnGenerarOrdenCompra.TabIndex = 0
        Me.btnGenerarOrdenCompra.Text = "Generar Ordenes de Compra"
        Me.btnGenerarOrdenCompra.UseVisualStyleBackColor = True
        '
        'tbcOrdenesCompra
        '
        Me.tbcOrdenesCompra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcOrdenesCompra.Controls.Add(Me.tbpGenerarOrdenesCompra)
        Me.tbcOrdenesCompra.Controls.Add(Me.tbpCerrarOrdenesCompra)
        Me.tbcOrdenesCompra.Controls.Add(Me.TabPage)
        Me.tbcOrdenesCompra.Location = New System.Drawing.Point(12, 12)
        Me.tbcOrdenesCompra.Name = "tbcOrdenesCompra"
        Me.tbcOrdenesCompra.SelectedIndex = 0
        Me.tbcOrdenesCompra.Size = New System.Drawing.Size(960, 610)
        Me.tbcOrdenesCompra.TabIndex = 6
        '
        'tbpGenerarOrdenesCompra
        '
        Me.tbpGenerarOrdenesCompra.BackColor = System.Drawing.Color.White
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.lblNoAplica)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.lblAplicado)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.lblColorOrange)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.lblColorGreen)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.btnSalirTab1)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.gpbPeriodoMinutasDesarrolladas)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.gpbMinutasRDS)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.btnGenerarOrdenCompra)
        Me.tbpGenerarOrdenesCompra.Controls.Add(Me.gpbOpcionesSurtido)
        Me.tbpGenerarOrdenesCompra.Location = New System.Drawing.Point(4, 22)
        Me.tbpGenerarOrdenesCompra.Name = "tbpGenerarOrdenesCompra"
        Me.tbpGenerarOrdenesCompra.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpGenerarOrdenesCompra.Size = New System.Drawing.Size(952, 584)
        Me.tbpGenerarOrdenesCompra.TabIndex = 0
        Me.tbpGenerarOrdenesCompra.Text = "Generar Órdenes de Compra."
        Me.tbpGenerarOrdenesCompra.UseVisualStyleBackColor = True
        '
        'lblNoAplica
        '
        Me.lblNoAplica.AutoSize = True
        Me.lblNoAplica.Location = New System.Drawing.Point(147, 561)
        Me.lblNoAplica.Name = "lblNoAplica"
        Me.lblNoAplica.Size = New System.Drawing.Size(68, 13)
        Me.lblNoAplica.TabIndex = 25
        Me.lblNoAplica.Text = "No planeada"
        '
        'lblAplicado
        '
        Me.lblAplicado.AutoSize = True
        Me.lblAplicado.Location = New System.Drawing.Point(55, 561)
        Me.lblAplicado.Name = "lblAplicado"
        Me.lblAplicado.Size = New System.Drawing.Size(54, 13)
        Me.lblAplicado.TabIndex = 24
        Me.lblAplicado.Text = "Realizada"
        '
        'lblColorOrange
        '
        Me.lblColorOrange.AutoSize = True
        Me.lblColorOrange.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.lblColorOrange.Font = New System.Drawing.Font("Consolas", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorOrange.Location = New System.Drawing.Point(123, 556)
        Me.lblColorOrange.Name = "lblColorOrange"
        Me.lblColorOrange.Size = New System.Drawing.Size(18, 20)
        Me.lblColorOrange.TabIndex = 23
        Me.lblColorOrange.Text = "X"
        '
        'lblColorGreen
        '
        Me.lblColorGreen.AutoSize = True
        Me.lblColorGreen.BackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.lblColorGreen.Font = New System.Drawing.Font("Consolas", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorGreen.Location = New System.Drawing.Point(31, 556)
        Me.lblColorGreen.Name = "lblColorGreen"
        Me.lblColorGreen.Size = New System.Drawing.Size(18, 20)
        Me.lblColorGreen.TabIndex = 22
        Me.lblColorGreen.Text = "√"
        '
        'btnSalirTab1
        '
        Me.btnSalirTab1.Location = New System.Drawing.Point(681, 553)
        Me.btnSalirTab1.Name = "btnSalirTab1"
        Me.btnSalirTab1.Size = New System.Drawing.Size(75, 23)
        Me.btnSalirTab1.TabIndex = 7
        Me.btnSalirTab1.Text = "&Salir"
        Me.btnSalirTab1.UseVisualStyleBackColor = True
        '
        'gpbPeriodoMinutasDesarrolladas
        '
        Me.gpbPeriodoMinutasDesarrolladas.Controls.Add(Me.Label2)
        Me.gpbPeriodoMinutasDesarrolladas.Controls.Add(Me.lblEt1)
        Me.gpbPeriodoMinutasDesarrolladas.Controls.Add(Me.dtpFechaInicioMinutas)
        Me.gpbPeriodoMinutasDesarrolladas.Controls.Add(Me.dtpFechaFinMinutas)
        Me.gpbPeriodoMinutasDesarrolladas.Location = New System.Drawing.Point(19, 6)
        Me.gpbPeriodoMinutasDesarrolladas.Name = "gpbPeriodoMinutasDesarrolladas"
        Me.gpbPeriodoMinutasDesarrolladas.Size = New System.Drawing.Size(757, 48)
        Me.gpbPeriodoMinutasDesarrolladas.TabIndex = 6
        Me.gpbPeriodoMinutasDesarrolladas.TabStop = False
        Me.gpbPeriodoMinutasDesarrolladas.Text = "Periodo de Minutas Desarrolladas"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(436, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "al:"
        '
        'lblEt1
        '
        Me.lblEt1.AutoSize = True
        Me.lblEt1.Location = New System.Drawing.Point(177, 20)
        Me.lblEt1.Name = "lblEt1"
        Me.lblEt1.Size = New System.Drawing.Size(123, 13)
        Me.lblEt1.TabIndex = 2
        Me.lblEt1.Text = "Fecha de aplicación del:"
        '
        'dtpFechaInicioMinutas
        '
        Me.dtpFechaInicioMinutas.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaInicioMinutas.Location = New System.Drawing.Point(311, 17)
        Me.dtpFechaInicioMinutas.Name = "dtpFechaInicioMinutas"
        Me.dtpFechaInicioMinutas.Size = New System.Drawing.Size(107, 20)
        Me.dtpFechaInicioMinutas.TabIndex = 1
        '
        'dtpFechaFinMinutas
        '
        Me.dtpFechaFinMinutas.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFinMinutas.Location = New System.Drawing.Point(470, 17)
        Me.dtpFechaFinMinutas.Name = "dtpFechaFinMinutas"
        Me.dtpFechaFinMinutas.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaFinMinutas.TabIndex = 0
        '
        'gpbMinutasRDS
        '
        Me.gpbMinutasRDS.Controls.Add(Me.dgvMinutasDesarrolladas)
        Me.gpbMinutasRDS.Location = New System.Drawing.Point(19, 148)
        Me.gpbMinutasRDS.Name = "gpbMinutasRDS"
        Me.gpbMinutasRDS.Size = New System.Drawing.Size(757, 399)
        Me.gpbMinutasRDS.TabIndex = 5
        Me.gpbMinutasRDS.TabStop = False
        Me.gpbMinutasRDS.Text = "Minutas Desarrolladas por Régimen, Día y Servicio."
        '
        'dgvMinutasDesarrolladas
        '
        Me.dgvMinutasDesarrolladas.AllowUserToAddRows = False
        Me.dgvMinutasDesarrolladas.AllowUserToDeleteRows = False
        Me.dgvMinutasDesarrolladas.AllowUserToResizeColumns = False
        Me.dgvMinutasDesarrolladas.AllowUserToResizeRows = False
        Me.dgvMinutasDesarrolladas.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMinutasDesarrolladas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMinutasDesarrolladas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMinutasDesarrolladas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMinutasDesarrolladas.Location = New System.Drawing.Point(3, 16)
        Me.dgvMinutasDesarrolladas.Name = "dgvMinutasDesarrolladas"
        Me.dgvMinutasDesarrolladas.ReadOnly = True
        Me.dgvMinutasDesarrolladas.RowTemplate.Height = 18
        Me.dgvMinutasDesarrolladas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMinutasDesarrolladas.Size = New System.Drawing.Size(751, 380)
        Me.dgvMinutasDesarrolladas.TabIndex = 1
        '
        'gpbOpcionesSurtido
        '
        Me.gpbOpcionesSurtido.Controls.Add(Me.rdbOpcionSurtido2)
        Me.gpbOpcionesSurtido.Controls.Add(Me.rdbOpcionSurtido3)
        Me.gpbOpcionesSurtido.Controls.Add(Me.rdbOpcionSurtido1)
        Me.gpbOpcionesSurtido.Location = New System.Drawing.Point(19, 60)
        Me.gpbOpcionesSurtido.Name = "gpbOpcionesSurtido"
        Me.gpbOpcionesSurtido.Size = New System.Drawing.Size(757, 82)
        Me.gpbOpcionesSurtido.TabIndex = 4
        Me.gpbOpcionesSurtido.TabStop = False
        Me.gpbOpcionesSurtido.Text = "Opciones de Surtido"
        '
        'rdbOpcionSurtido2
        '
        Me.rdbOpcionSurtido2.AutoSize = True
        Me.rdbOpcionSurtido2.Location = New System.Drawing.Point(287, 19)
        Me.rdbOpcionSurtido2.Name = "rdbOpcionSurtido2"
        Me.rdbOpcionSurtido2.Size = New System.Drawing.Size(192, 43)
        Me.rdbOpcionSurtido2.TabIndex = 2
        Me.rdbOpcionSurtido2.Text = "1. Viernes para Lunes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Lunes para Martes / Miércoles." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Miércoles para Jueves / Viernes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rdbOpcionSurtido2.UseVisualStyleBackColor = True
        '
        'rdbOpcionSurtido3
        '
        Me.rdbOpcionSurtido3.AutoSize = True
        Me.rdbOpcionSurtido3.Location = New System.Drawing.Point(569, 19)
        Me.rdbOpcionSurtido3.Name = "rdbOpcionSurtido3"
        Me.rdbOpcionSurtido3.Size = New System.Drawing.Size(172, 43)
        Me.rdbOpcionSurtido3.TabIndex = 1
        Me.rdbOpcionSurtido3.Text = "1. Cualquier día de la semana, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "siempre y cuando sea " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "un día antes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rdbOpcionSurtido3.UseVisualStyleBackColor = True
        '
        'rdbOpcionSurtido1
        '
        Me.rdbOpcionSurtido1.AutoSize = True
        Me.rdbOpcionSurtido1.Checked = True
        Me.rdbOpcionSurtido1.Location = New System.Drawing.Point(22, 15)
        Me.rdbOpcionSurtido1.Name = "rdbOpcionSurtido1"
        Me.rdbOpcionSurtido1.Size = New System.Drawing.Size(187, 56)
        Me.rdbOpcionSurtido1.TabIndex = 0
        Me.rdbOpcionSurtido1.TabStop = True
        Me.rdbOpcionSurtido1.Text = "1. Viernes para Lunes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Lunes para Martes / Miércoles.." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Miércoles para Jueves." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4. Jueves para Viernes."
        Me.rdbOpcionSurtido1.UseVisualStyleBackColor = True
        '
        'tbpCerrarOrdenesCompra
        '
        Me.tbpCerrarOrdenesCompra.BackColor = System.Drawing.Color.White
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.btnCerarOrdenCompra)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.btnSalirTab2)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.lblTotalImporte)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.lblEtiquetaTotal)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.btnIniciarEdicionCantidades)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.btnCancelarEdicion)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.btnGuardarDatos)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.gpbInformacionOrdenCompra)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.gpbGruposAlimenticios)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.gpbOrdenesCompra)
        Me.tbpCerrarOrdenesCompra.Controls.Add(Me.gpbPeriodoOrdenesCompra)
        Me.tbpCerrarOrdenesCompra.Location = New System.Drawing.Point(4, 22)
        Me.tbpCerrarOrdenesCompra.Name = "tbpCerrarOrdenesCompra"
        Me.tbpCerrarOrdenesCompra.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpCerrarOrdenesCompra.Size = New System.Drawing.Size(952, 584)
        Me.tbpCerrarOrdenesCompra.TabIndex = 1
        Me.tbpCerrarOrdenesCompra.Text = "Capturar / Cerrar Órdenes de Compra"
        Me.tbpCerrarOrdenesCompra.UseVisualStyleBackColor = True
        '
        'btnCerarOrdenCompra
        '
        Me.btnCerarOrdenCompra.Location = New System.Drawing.Point(694, 555)
        Me.btnCerarOrdenCompra.Name = "btnCerarOrdenCompra"
        Me.btnCerarOrdenCompra.Size = New System.Drawing.Size(136, 23)
        Me.btnCerarOrdenCompra.TabIndex = 1
        Me.btnCerarOrdenCompra.Text = "Cerrar orden de compra"
        Me.btnCerarOrdenCompra.UseVisualStyleBackColor = True
        '
        'lblTotalImporte
        '
        Me.lblTotalImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalImporte.Location = New System.Drawing.Point(790, 525)
        Me.lblTotalImporte.Name = "lblTotalImporte"
        Me.lblTotalImporte.Size = New System.Drawing.Size(138, 17)
        Me.lblTotalImporte.TabIndex = 7
        Me.lblTotalImporte.Text = "$ 0.00"
        Me.lblTotalImporte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEtiquetaTotal
        '
        Me.lblEtiquetaTotal.AutoSize = True
        Me.lblEtiquetaTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEtiquetaTotal.Location = New System.Drawing.Point(39, 525)
        Me.lblEtiquetaTotal.Name = "lblEtiquetaTotal"
        Me.lblEtiquetaTotal.Size = New System.Drawing.Size(59, 17)
        Me.lblEtiquetaTotal.TabIndex = 6
        Me.lblEtiquetaTotal.Text = "TOTAL"
        '
        'btnIniciarEdicionCantidades
        '
        Me.btnIniciarEdicionCantidades.Location = New System.Drawing.Point(303, 246)
        Me.btnIniciarEdicionCantidades.Name = "btnIniciarEdicionCantidades"
        Me.btnIniciarEdicionCantidades.Size = New System.Drawing.Size(116, 23)
        Me.btnIniciarEdicionCantidades.TabIndex = 0
        Me.btnIniciarEdicionCantidades.Text = "Iniciar Edición"
        Me.btnIniciarEdicionCantidades.UseVisualStyleBackColor = True
        '
        'btnCancelarEdicion
        '
        Me.btnCancelarEdicion.Location = New System.Drawing.Point(547, 246)
        Me.btnCancelarEdicion.Name = "btnCancelarEdicion"
        Me.btnCancelarEdicion.Size = New System.Drawing.Size(116, 23)
        Me.btnCancelarEdicion.TabIndex = 2
        Me.btnCancelarEdicion.Text = "Cancelar Edición"
        Me.btnCancelarEdicion.UseVisualStyleBackColor = True
        '
        'btnGuardarDatos
        '
        Me.btnGuardarDatos.Location = New System.Drawing.Point(425, 246)
        Me.btnGuardarDatos.Name = "btnGuardarDatos"
        Me.btnGuardarDatos.Size = New System.Drawing.Size(116, 23)
        Me.btnGuardarDatos.TabIndex = 1
        Me.btnGuardarDatos.Text = "Guardar Datos"
        Me.btnGuardarDatos.UseVisualStyleBackColor = True
        '
        'gpbInformacionOrdenCompra
        '
        Me.gpbInformacionOrdenCompra.Controls.Add(Me.dgvDetalleOrdenCompra)
        Me.gpbInformacionOrdenCompra.Location = New System.Drawing.Point(24, 275)
        Me.gpbInformacionOrdenCompra.Name = "gpbInformacionOrdenCompra"
        Me.gpbInformacionOrdenCompra.Size = New System.Drawing.Size(907, 250)
        Me.gpbInformacionOrdenCompra.TabIndex = 5
        Me.gpbInformacionOrdenCompra.TabStop = False
        Me.gpbInformacionOrdenCompra.Text = "Información de la Orden de Compra por Grupo Alimenticio"
        '
        'dgvDetalleOrdenCompra
        '
        Me.dgvDetalleOrdenCompra.AllowUserToAddRows = False
        Me.dgvDetalleOrdenCompra.AllowUserToDeleteRows = False
        Me.dgvDetalleOrdenCompra.AllowUserToOrderColumns = True
        Me.dgvDetalleOrdenCompra.AllowUserToResizeColumns = False
        Me.dgvDetalleOrdenCompra.AllowUserToResizeRows = False
        Me.dgvDetalleOrdenCompra.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDetalleOrdenCompra.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvDetalleOrdenCompra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalleOrdenCompra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdOrdenCompraDetalleColumn, Me.IngredienteColumn, Me.UnidadMedidaColumn, Me.CantUtilizarLunesColumn, Me.CantUtilizarMartesColumn, Me.CantUtilizarMiércolesColumn, Me.CantUtilizarJuevesColumn, Me.CantUtilizarViernesColumn, Me.CantTotalColumn, Me.CantPresentaciónColumn, Me.CantSurtidaColumn, Me.CantRecibidaColumn, Me.CostoUnitarioPresentacionColumn, Me.CostoTotalColumn, Me.ObservacionesColumn, Me.ProveedorColumn})
        Me.dgvDetalleOrdenCompra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDetalleOrdenCompra.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvDetalleOrdenCompra.Location = New System.Drawing.Point(3, 16)
        Me.dgvDetalleOrdenCompra.MultiSelect = False
        Me.dgvDetalleOrdenCompra.Name = "dgvDetalleOrdenCompra"
        Me.dgvDetalleOrdenCompra.RowHeadersVisible = False
        Me.dgvDetalleOrdenCompra.RowTemplate.Height = 20
        Me.dgvDetalleOrdenCompra.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvDetalleOrdenCompra.Size = New System.Drawing.Size(901, 231)
        Me.dgvDetalleOrdenCompra.TabIndex = 0
        '
        'IdOrdenCompraDetalleColumn
        '
        Me.IdOrdenCompraDetalleColumn.DataPropertyName = "IdOrdenCompraDetalleColumn"
        Me.IdOrdenCompraDetalleColumn.Frozen = True
        Me.IdOrdenCompraDetalleColumn.HeaderText = "ID"
        Me.IdOrdenCompraDetalleColumn.Name = "IdOrdenCompraDetalleColumn"
        Me.IdOrdenCompraDetalleColumn.ReadOnly = True
        Me.IdOrdenCompraDetalleColumn.Visible = False
        Me.IdOrdenCompraDetalleColumn.Width = 5
        '
        'IngredienteColumn
        '
        Me.IngredienteColumn.DataPropertyName = "IngredienteColumn"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.IngredienteColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.IngredienteColumn.Frozen = True
        Me.IngredienteColumn.HeaderText = "Ingrediente"
        Me.IngredienteColumn.Name = "IngredienteColumn"
        Me.IngredienteColumn.ReadOnly = True
        Me.IngredienteColumn.Width = 160
        '
        'UnidadMedidaColumn
        '
        Me.UnidadMedidaColumn.DataPropertyName = "UnidadMedidaColumn"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.UnidadMedidaColumn.DefaultCellStyle = DataGridViewCellStyle11
        Me.UnidadMedidaColumn.HeaderText = "U.M"
        Me.UnidadMedidaColumn.Name = "UnidadMedidaColumn"
        Me.UnidadMedidaColumn.ReadOnly = True
        Me.UnidadMedidaColumn.Width = 30
        '
        'CantUtilizarLunesColumn
        '
        Me.CantUtilizarLunesColumn.DataPropertyName = "CantUtilizarLunesColumn"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantUtilizarLunesColumn.DefaultCellStyle = DataGridViewCellStyle22
        Me.CantUtilizarLunesColumn.HeaderText = "Lunes"
        Me.CantUtilizarLunesColumn.Name = "CantUtilizarLunesColumn"
        Me.CantUtilizarLunesColumn.ReadOnly = True
        Me.CantUtilizarLunesColumn.Visible = False
        Me.CantUtilizarLunesColumn.Width = 70
        '
        'CantUtilizarMartesColumn
        '
        Me.CantUtilizarMartesColumn.DataPropertyName = "CantUtilizarMartesColumn"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantUtilizarMartesColumn.DefaultCellStyle = DataGridViewCellStyle12
        Me.CantUtilizarMartesColumn.HeaderText = "Martes"
        Me.CantUtilizarMartesColumn.Name = "CantUtilizarMartesColumn"
        Me.CantUtilizarMartesColumn.ReadOnly = True
        Me.CantUtilizarMartesColumn.Visible = False
        Me.CantUtilizarMartesColumn.Width = 70
        '
        'CantUtilizarMiércolesColumn
        '
        Me.CantUtilizarMiércolesColumn.DataPropertyName = "CantUtilizarMiércolesColumn"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantUtilizarMiércolesColumn.DefaultCellStyle = DataGridViewCellStyle13
        Me.CantUtilizarMiércolesColumn.HeaderText = "Miércoles"
        Me.CantUtilizarMiércolesColumn.Name = "CantUtilizarMiércolesColumn"
        Me.CantUtilizarMiércolesColumn.ReadOnly = True
        Me.CantUtilizarMiércolesColumn.Visible = False
        Me.CantUtilizarMiércolesColumn.Width = 70
        '
        'CantUtilizarJuevesColumn
        '
        Me.CantUtilizarJuevesColumn.DataPropertyName = "CantUtilizarJuevesColumn"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantUtilizarJuevesColumn.DefaultCellStyle = DataGridViewCellStyle14
        Me.CantUtilizarJuevesColumn.HeaderText = "Jueves"
        Me.CantUtilizarJuevesColumn.Name = "CantUtilizarJuevesColumn"
        Me.CantUtilizarJuevesColumn.ReadOnly = True
        Me.CantUtilizarJuevesColumn.Visible = False
        Me.CantUtilizarJuevesColumn.Width = 70
        '
        'CantUtilizarViernesColumn
        '
        Me.CantUtilizarViernesColumn.DataPropertyName = "CantUtilizarViernesColumn"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantUtilizarViernesColumn.DefaultCellStyle = DataGridViewCellStyle15
        Me.CantUtilizarViernesColumn.HeaderText = "Viernes"
        Me.CantUtilizarViernesColumn.Name = "CantUtilizarViernesColumn"
        Me.CantUtilizarViernesColumn.ReadOnly = True
        Me.CantUtilizarViernesColumn.Visible = False
        Me.CantUtilizarViernesColumn.Width = 70
        '
        'CantTotalColumn
        '
        Me.CantTotalColumn.DataPropertyName = "CantTotalColumn"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantTotalColumn.DefaultCellStyle = DataGridViewCellStyle16
        Me.CantTotalColumn.HeaderText = "Cantidad Total"
        Me.CantTotalColumn.Name = "CantTotalColumn"
        Me.CantTotalColumn.ReadOnly = True
        Me.CantTotalColumn.Width = 60
        '
        'CantPresentaciónColumn
        '
        Me.CantPresentaciónColumn.DataPropertyName = "CantPresentaciónColumn"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantPresentaciónColumn.DefaultCellStyle = DataGridViewCellStyle17
        Me.CantPresentaciónColumn.HeaderText = "Cant. por Presentación"
        Me.CantPresentaciónColumn.Name = "CantPresentaciónColumn"
        Me.CantPresentaciónColumn.Width = 70
        '
        'CantSurtidaColumn
        '
        Me.CantSurtidaColumn.DataPropertyName = "CantSurtidaColumn"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantSurtidaColumn.DefaultCellStyle = DataGridViewCellStyle18
        Me.CantSurtidaColumn.HeaderText = "Cant. Surtida"
        Me.CantSurtidaColumn.Name = "CantSurtidaColumn"
        Me.CantSurtidaColumn.Width = 70
        '
        'CantRecibidaColumn
        '
        Me.CantRecibidaColumn.DataPropertyName = "CantRecibidaColumn"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CantRecibidaColumn.DefaultCellStyle = DataGridViewCellStyle19
        Me.CantRecibidaColumn.HeaderText = "Cant. Recibida"
        Me.CantRecibidaColumn.Name = "CantRecibidaColumn"
        Me.CantRecibidaColumn.Width = 70
        '
        'CostoUnitarioPresentacionColumn
        '
        Me.CostoUnitarioPresentacionColumn.DataPropertyName = "CostoUnitarioPresentacionColumn"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CostoUnitarioPresentacionColumn.DefaultCellStyle = DataGridViewCellStyle20
        Me.CostoUnitarioPresentacionColumn.HeaderText = "Costo Unitario por Presentación"
        Me.CostoUnitarioPresentacionColumn.Name = "CostoUnitarioPresentacionColumn"
        Me.CostoUnitarioPresentacionColumn.Width = 70
        '
        'CostoTotalColumn
        '
        Me.CostoTotalColumn.DataPropertyName = "CostoTotalColumn"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.CostoTotalColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.CostoTotalColumn.HeaderText = "Costo Total"
        Me.CostoTotalColumn.Name = "CostoTotalColumn"
        Me.CostoTotalColumn.ReadOnly = True
        Me.CostoTotalColumn.Width = 70
        '
        'ObservacionesColumn
        '
        Me.ObservacionesColumn.DataPropertyName = "ObservacionesColumn"
        Me.ObservacionesColumn.HeaderText = "Observaciones"
        Me.ObservacionesColumn.Name = "ObservacionesColumn"
        Me.ObservacionesColumn.Width = 130
        '
        'ProveedorColumn
        '
        Me.ProveedorColumn.DataPropertyName = "ProveedorColumn"
        Me.ProveedorColumn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ProveedorColumn.HeaderText = "Proveedor Asignado"
        Me.ProveedorColumn.Name = "ProveedorColumn"
        Me.ProveedorColumn.Width = 200
        '
        'gpbGruposAlimenticios
        '
        Me.gpbGruposAlimenticios.Controls.Add(Me.dgvGruposAlimenticios)
        Me.gpbGruposAlimenticios.Location = New System.Drawing.Point(691, 58)
        Me.gpbGruposAlimenticios.Name = "gpbGruposAlimenticios"
        Me.gpbGruposAlimenticios.Size = New System.Drawing.Size(243, 180)
        Me.gpbGruposAlimenticios.TabIndex = 4
        Me.gpbGruposAlimenticios.TabStop = False
        Me.gpbGruposAlimenticios.Text = "Grupos Alimenticios"
        '
        'dgvGruposAlimenticios
        '
        Me.dgvGruposAlimenticios.AllowUserToAddRows = False
        Me.dgvGruposAlimenticios.AllowUserToDeleteRows = False
        Me.dgvGruposAlimenticios.AllowUserToOrderColumns = True
        Me.dgvGruposAlimenticios.AllowUserToResizeColumns = False
        Me.dgvGruposAlimenticios.AllowUserToResizeRows = False
        Me.dgvGruposAlimenticios.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvGruposAlimenticios.ColumnHeadersHeight = 21
        Me.dgvGruposAlimenticios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column7, Me.Column1})
        Me.dgvGruposAlimenticios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvGruposAlimenticios.Location = New System.Drawing.Point(3, 16)
        Me.dgvGruposAlimenticios.MultiSelect = False
        Me.dgvGruposAlimenticios.Name = "dgvGruposAlimenticios"
        Me.dgvGruposAlimenticios.ReadOnly = True
        Me.dgvGruposAlimenticios.RowHeadersVisible = False
        Me.dgvGruposAlimenticios.RowTemplate.Height = 20
        Me.dgvGruposAlimenticios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGruposAlimenticios.Size = New System.Drawing.Size(237, 161)
        Me.dgvGruposAlimenticios.TabIndex = 0
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "iCveCatGrupoAlimenticio"
        Me.Column7.HeaderText = "ID"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "cDescripcion"
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 230
        '
        'gpbOrdenesCompra
        '
        Me.gpbOrdenesCompra.Controls.Add(Me.dgvOrdenesCompra)
        Me.gpbOrdenesCompra.Location = New System.Drawing.Point(21, 58)
        Me.gpbOrdenesCompra.Name = "gpbOrdenesCompra"
        Me.gpbOrdenesCompra.Size = New System.Drawing.Size(646, 180)
        Me.gpbOrdenesCompra.TabIndex = 3
        Me.gpbOrdenesCompra.TabStop = False
        Me.gpbOrdenesCompra.Text = "Órdenes de Compra"
        '
        'dgvOrdenesCompra
        '
        Me.dgvOrdenesCompra.AllowUserToAddRows = False
        Me.dgvOrdenesCompra.AllowUserToDeleteRows = False
        Me.dgvOrdenesCompra.AllowUserToResizeColumns = False
        Me.dgvOrdenesCompra.AllowUserToResizeRows = False
        Me.dgvOrdenesCompra.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOrdenesCompra.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvOrdenesCompra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOrdenesCompra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.dgvOrdenesCompra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOrdenesCompra.Location = New System.Drawing.Point(3, 16)
        Me.dgvOrdenesCompra.MultiSelect = False
        Me.dgvOrdenesCompra.Name = "dgvOrdenesCompra"
        Me.dgvOrdenesCompra.ReadOnly = True
        Me.dgvOrdenesCompra.RowHeadersVisible = False
        Me.dgvOrdenesCompra.RowTemplate.Height = 20
        Me.dgvOrdenesCompra.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOrdenesCompra.Size = New System.Drawing.Size(640, 161)
        Me.dgvOrdenesCompra.TabIndex = 0
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "iCveOrdenCompra"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column2.HeaderText = "N° de orden de compra"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 110
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "dFechaElaboracion"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column3.HeaderText = "Fecha Elaboración"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 130
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "dFechaSurtido"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column4.HeaderText = "Fecha Surtido"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 130
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "iCveOpcionSurtido"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column5.HeaderText = "Opción Surtido"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 125
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "bOrdenCerrada"
        Me.Column6.FalseValue = "False"
        Me.Column6.HeaderText = "Orden de compra cerrada"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column6.TrueValue = "True"
        Me.Column6.Width = 125
        '
        'gpbPeriodoOrdenesCompra
        '
        Me.gpbPeriodoOrdenesCompra.Controls.Add(Me.lblEt2)
        Me.gpbPeriodoOrdenesCompra.Controls.Add(Me.Label1)
        Me.gpbPeriodoOrdenesCompra.Controls.Add(Me.dtpFechaInicioOC)
        Me.gpbPeriodoOrdenesCompra.Controls.Add(Me.dtpFechaFinOC)
        Me.gpbPeriodoOrdenesCompra.Location = New System.Drawing.Point(21, 6)
        Me.gpbPeriodoOrdenesCompra.Name = "gpbPeriodoOrdenesCompra"
        Me.gpbPeriodoOrdenesCompra.Size = New System.Drawing.Size(913, 46)
        Me.gpbPeriodoOrdenesCompra.TabIndex = 2
        Me.gpbPeriodoOrdenesCompra.TabStop = False
        Me.gpbPeriodoOrdenesCompra.Text = "Período de Órdenes de Compra"
        '
        'lblEt2
        '
        Me.lblEt2.AutoSize = True
        Me.lblEt2.Location = New System.Drawing.Point(511, 21)
        Me.lblEt2.Name = "lblEt2"
        Me.lblEt2.Size = New System.Drawing.Size(18, 13)
        Me.lblEt2.TabIndex = 4
        Me.lblEt2.Text = "al:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(273, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Fecha de surtido del:"
        '
        'dtpFechaInicioOC
        '
        Me.dtpFechaInicioOC.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaInicioOC.Location = New System.Drawing.Point(390, 18)
        Me.dtpFechaInicioOC.Name = "dtpFechaInicioOC"
        Me.dtpFechaInicioOC.Size = New System.Drawing.Size(107, 20)
        Me.dtpFechaInicioOC.TabIndex = 1
        '
        'dtpFechaFinOC
        '
        Me.dtpFechaFinOC.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFinOC.Location = New System.Drawing.Point(543, 18)
        Me.dtpFechaFinOC.Name = "dtpFechaFinOC"
        Me.dtpFechaFinOC.Size = New System.Drawing.Size(102, 20)
        Me.dtpFechaFinOC.TabIndex = 0
        '
        'TabPage
        '
        Me.TabPage.Controls.Add(Me.btnAceptarProveedor)
        Me.TabPage.Controls.Add(Me.btnLimpiarCamposProveedor)
        Me.TabPage.Controls.Add(Me.btnSalirTab3)
        Me.TabPage.Controls.Add(Me.lblEmpresaBuscada)
        Me.TabPage.Controls.Add(Me.gpbBuscadorProveedores)
        Me.TabPage.Controls.Add(Me.gpbProveedores)
        Me.TabPage.Controls.Add(Me.gpbAccionProveedor)
        Me.TabPage.Controls.Add(Me.gpbInformacionProveedor)
        Me.TabPage.Location = New System.Drawing.Point(4, 22)
        Me.TabPage.Name = "TabPage"
        Me.TabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage.Size = New System.Drawing.Size(952, 584)
        Me.TabPage.TabIndex = 2
        Me.TabPage.Text = "Proveedores"
        Me.TabPage.UseVisualStyleBackColor = True
        '
        'btnAceptarProveedor
        '
        Me.btnAceptarProveedor.Location = New System.Drawing.Point(669, 554)
        Me.btnAceptarProveedor.Name = "btnAceptarProveedor"
        Me.btnAceptarProveedor.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptarProveedor.TabIndex = 14
        Me.btnAceptarProveedor.Text = "Guardar"
        Me.btnAceptarProveedor.UseVisualStyleBackColor = True
        '
        'btnLimpiarCamposProveedor
        '
        Me.btnLimpiarCamposProveedor.Location = New System.Drawing.Point(764, 554)
        Me.btnLimpiarCamposProveedor.Name = "btnLimpiarCamposProveedor"
        Me.btnLimpiarCamposProveedor.Size = New System.Drawing.Size(75, 23)
        Me.btnLimpiarCamposProveedor.TabIndex = 13
        Me.btnLimpiarCamposProveedor.Text = "Limpiar"
        Me.btnLimpiarCamposProveedor.UseVisualStyleBackColor = True
        '
        'btnSalirTab3
        '
        Me.btnSalirTab3.Location = New System.Drawing.Point(856, 554)
        Me.btnSalirTab3.Name = "btnSalirTab3"
        Me.btnSalirTab3.Size = New System.Drawing.Size(75, 23)
        Me.btnSalirTab3.TabIndex = 12
        Me.btnSalirTab3.Text = "&Salir"
        Me.btnSalirTab3.UseVisualStyleBackColor = True
        '
        'lblEmpresaBuscada
        '
        Me.lblEmpresaBuscada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresaBuscada.Location = New System.Drawing.Point(426, 153)
        Me.lblEmpresaBuscada.Name = "lblEmpresaBuscada"
        Me.lblEmpresaBuscada.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblEmpresaBuscada.Size = New System.Drawing.Size(508, 23)
        Me.lblEmpresaBuscada.TabIndex = 11
        '
        'gpbBuscadorProveedores
        '
        Me.gpbBuscadorProveedores.Controls.Add(Me.txtBuscadorRFC)
        Me.gpbBuscadorProveedores.Controls.Add(Me.btnBuscaProvvedor)
        Me.gpbBuscadorProveedores.Location = New System.Drawing.Point(704, 96)
        Me.gpbBuscadorProveedores.Name = "gpbBuscadorProveedores"
        Me.gpbBuscadorProveedores.Size = New System.Drawing.Size(227, 54)
        Me.gpbBuscadorProveedores.TabIndex = 10
        Me.gpbBuscadorProveedores.TabStop = False
        Me.gpbBuscadorProveedores.Text = "RFC"
        '
        'txtBuscadorRFC
        '
        Me.txtBuscadorRFC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBuscadorRFC.Enabled = False
        Me.txtBuscadorRFC.Location = New System.Drawing.Point(19, 20)
        Me.txtBuscadorRFC.MaskSize = 8
        Me.txtBuscadorRFC.MaskType = TextValidator.Types.Texto
        Me.txtBuscadorRFC.MaxLength = 8
        Me.txtBuscadorRFC.Name = "txtBuscadorRFC"
        Me.txtBuscadorRFC.Pattern = Nothing
        Me.txtBuscadorRFC.Requerido = False
        Me.txtBuscadorRFC.Size = New System.Drawing.Size(142, 20)
        Me.txtBuscadorRFC.TabIndex = 1
        Me.txtBuscadorRFC.UpperCase = "True"
        '
        'btnBuscaProvvedor
        '
        Me.btnBuscaProvvedor.BackColor = System.Drawing.Color.White
        Me.btnBuscaProvvedor.Image = CType(resources.GetObject("btnBuscaProvvedor.Image"), System.Drawing.Image)
        Me.btnBuscaProvvedor.Location = New System.Drawing.Point(174, 18)
        Me.btnBuscaProvvedor.Name = "btnBuscaProvvedor"
        Me.btnBuscaProvvedor.Size = New System.Drawing.Size(32, 24)
        Me.btnBuscaProvvedor.TabIndex = 2
        Me.btnBuscaProvvedor.UseVisualStyleBackColor = True
        '
        'gpbProveedores
        '
        Me.gpbProveedores.Controls.Add(Me.dgvProveedores)
        Me.gpbProveedores.Location = New System.Drawing.Point(15, 170)
        Me.gpbProveedores.Name = "gpbProveedores"
        Me.gpbProveedores.Size = New System.Drawing.Size(919, 378)
        Me.gpbProveedores.TabIndex = 9
        Me.gpbProveedores.TabStop = False
        Me.gpbProveedores.Text = "Proveedores"
        '
        'dgvProveedores
        '
        Me.dgvProveedores.AllowUserToAddRows = False
        Me.dgvProveedores.AllowUserToDeleteRows = False
        Me.dgvProveedores.AllowUserToResizeColumns = False
        Me.dgvProveedores.AllowUserToResizeRows = False
        Me.dgvProveedores.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProveedores.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgvProveedores.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProveedores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProveedores.Location = New System.Drawing.Point(3, 16)
        Me.dgvProveedores.MultiSelect = False
        Me.dgvProveedores.Name = "dgvProveedores"
        Me.dgvProveedores.ReadOnly = True
        Me.dgvProveedores.RowHeadersVisible = False
        Me.dgvProveedores.RowTemplate.Height = 20
        Me.dgvProveedores.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProveedores.Size = New System.Drawing.Size(913, 359)
        Me.dgvProveedores.TabIndex = 0
        '
        'gpbAccionProveedor
        '
        Me.gpbAccionProveedor.Controls.Add(Me.btnEliminarProveedor)
        Me.gpbAccionProveedor.Controls.Add(Me.btnAgregarProveedor)
        Me.gpbAccionProveedor.Controls.Add(Me.btnModificarProveedor)
        Me.gpbAccionProveedor.Controls.Add(Me.btnConsultarProveedor)
        Me.gpbAccionProveedor.Location = New System.Drawing.Point(15, 96)
        Me.gpbAccionProveedor.Name = "gpbAccionProveedor"
        Me.gpbAccionProveedor.Size = New System.Drawing.Size(406, 54)
        Me.gpbAccionProveedor.TabIndex = 8
        Me.gpbAccionProveedor.TabStop = False
        Me.gpbAccionProveedor.Text = "Acción"
        '
        'btnEliminarProveedor
        '
        Me.btnEliminarProveedor.Location = New System.Drawing.Point(298, 19)
        Me.btnEliminarProveedor.Name = "btnEliminarProveedor"
        Me.btnEliminarProveedor.Size = New System.Drawing.Size(75, 23)
        Me.btnEliminarProveedor.TabIndex = 3
        Me.btnEliminarProveedor.Text = "Eliminar"
        Me.btnEliminarProveedor.UseVisualStyleBackColor = True
        '
        'btnAgregarProveedor
        '
        Me.btnAgregarProveedor.Location = New System.Drawing.Point(205, 19)
        Me.btnAgregarProveedor.Name = "btnAgregarProveedor"
        Me.btnAgregarProveedor.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregarProveedor.TabIndex = 2
        Me.btnAgregarProveedor.Text = "Agregar"
        Me.btnAgregarProveedor.UseVisualStyleBackColor = True
        '
        'btnModificarProveedor
        '
        Me.btnModificarProveedor.Location = New System.Drawing.Point(112, 19)
        Me.btnModificarProveedor.Name = "btnModificarProveedor"
        Me.btnModificarProveedor.Size = New System.Drawing.Size(75, 23)
        Me.btnModificarProveedor.TabIndex = 1
        Me.btnModificarProveedor.Text = "Modificar"
        Me.btnModificarProveedor.UseVisualStyleBackColor = True
        '
        'btnConsultarProveedor
        '
        Me.btnConsultarProveedor.Location = New System.Drawing.Point(19, 19)
        Me.btnConsultarProveedor.Name = "btnConsultarProveedor"
        Me.btnConsultarProveedor.Size = New System.Drawing.Size(75, 23)
        Me.btnConsultarProveedor.TabIndex = 0
        Me.btnConsultarProveedor.Text = "Consultar"
        Me.btnConsultarProveedor.UseVisualStyleBackColor = True
        '
        'gpbInformacionProveedor
        '
        Me.gpbInformacionProveedor.Controls.Add(Me.txtRFC)
        Me.gpbInformacionProveedor.Controls.Add(Me.txtCedEmpadronamiento)
        Me.gpbInformacionProveedor.Controls.Add(Me.txtDomicilio)
        Me.gpbInformacionProveedor.Controls.Add(Me.txtGiro)
        Me.gpbInformacionProveedor.Controls.Add(Me.txtRepresentante)
        Me.gpbInformacionProveedor.Controls.Add(Me.txtEmpresa)
        Me.gpbInformacionProveedor.Controls.Add(Me.lblGiro)
        Me.gpbInformacionProveedor.Controls.Add(Me.lblCedEmpadronamiento)
        Me.gpbInformacionProveedor.Controls.Add(Me.lblRFC)
        Me.gpbInformacionProveedor.Controls.Add(Me.lblDomicilio)
        Me.gpbInformacionProveedor.Controls.Add(Me.lblEtRepresentante)
        Me.gpbInformacionProveedor.Controls.Add(Me.lblETEmpresa)
        Me.gpbInformacionProveedor.Location = New System.Drawing.Point(15, 6)
        Me.gpbInformacionProveedor.Name = "gpbInformacionProveedor"
        Me.gpbInformacionProveedor.Size = New System.Drawing.Size(919, 84)
        Me.gpbInformacionProveedor.TabIndex = 7
        Me.gpbInformacionProveedor.TabStop = False
        Me.gpbInformacionProveedor.Text = "Información del Proveedor"
        '
        'txtRFC
        '
        Me.txtRFC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRFC.Location = New System.Drawing.Point(740, 52)
        Me.txtRFC.MaskSize = 13
        Me.txtRFC.MaskType = TextValidator.Types.Texto
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Pattern = Nothing
        Me.txtRFC.Requerido = False
        Me.txtRFC.Size = New System.Drawing.Size(161, 20)
        Me.txtRFC.TabIndex = 17
        Me.txtRFC.UpperCase = "True"
        '
        'txtCedEmpadronamiento
        '
        Me.txtCedEmpadronamiento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCedEmpadronamiento.Location = New System.Drawing.Point(438, 52)
        Me.txtCedEmpadronamiento.MaskSize = 30
        Me.txtCedEmpadronamiento.MaskType = TextValidator.Types.Texto
        Me.txtCedEmpadronamiento.Name = "txtCedEmpadronamiento"
        Me.txtCedEmpadronamiento.Pattern = Nothing
        Me.txtCedEmpadronamiento.Requerido = False
        Me.txtCedEmpadronamiento.Size = New System.Drawing.Size(181, 20)
        Me.txtCedEmpadronamiento.TabIndex = 16
        Me.txtCedEmpadronamiento.UpperCase = "True"
        '
        'txtDomicilio
        '
        Me.txtDomicilio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDomicilio.Location = New System.Drawing.Point(72, 52)
        Me.txtDomicilio.MaskSize = 100
        Me.txtDomicilio.MaskType = TextValidator.Types.Texto
        Me.txtDomicilio.Name = "txtDomicilio"
        Me.txtDomicilio.Pattern = Nothing
        Me.txtDomicilio.Requerido = False
        Me.txtDomicilio.Size = New System.Drawing.Size(181, 20)
        Me.txtDomicilio.TabIndex = 15
        Me.txtDomicilio.UpperCase = "True"
        '
        'txtGiro
        '
        Me.txtGiro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGiro.Location = New System.Drawing.Point(740, 19)
        Me.txtGiro.MaskSize = 100
        Me.txtGiro.MaskType = TextValidator.Types.Texto
        Me.txtGiro.Name = "txtGiro"
        Me.txtGiro.Pattern = Nothing
        Me.txtGiro.Requerido = False
        Me.txtGiro.Size = New System.Drawing.Size(161, 20)
        Me.txtGiro.TabIndex = 14
        Me.txtGiro.UpperCase = "True"
        '
        'txtRepresentante
        '
        Me.txtRepresentante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRepresentante.Location = New System.Drawing.Point(438, 19)
        Me.txtRepresentante.MaskSize = 100
        Me.txtRepresentante.MaskType = TextValidator.Types.Texto
        Me.txtRepresentante.Name = "txtRepresentante"
        Me.txtRepresentante.Pattern = Nothing
        Me.txtRepresentante.Requerido = False
        Me.txtRepresentante.Size = New System.Drawing.Size(181, 20)
        Me.txtRepresentante.TabIndex = 13
        Me.txtRepresentante.UpperCase = "True"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmpresa.Location = New System.Drawing.Point(73, 19)
        Me.txtEmpresa.MaskSize = 100
        Me.txtEmpresa.MaskType = TextValidator.Types.Texto
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Pattern = Nothing
        Me.txtEmpresa.Requerido = False
        Me.txtEmpresa.Size = New System.Drawing.Size(180, 20)
        Me.txtEmpresa.TabIndex = 12
        Me.txtEmpresa.UpperCase = "True"
        '
        'lblGiro
        '
        Me.lblGiro.AutoSize = True
        Me.lblGiro.Location = New System.Drawing.Point(677, 24)
        Me.lblGiro.Name = "lblGiro"
        Me.lblGiro.Size = New System.Drawing.Size(29, 13)
        Me.lblGiro.TabIndex = 11
        Me.lblGiro.Text = "Giro:"
        '
        'lblCedEmpadronamiento
        '
        Me.lblCedEmpadronamiento.AutoSize = True
        Me.lblCedEmpadronamiento.Location = New System.Drawing.Point(312, 55)
        Me.lblCedEmpadronamiento.Name = "lblCedEmpadronamiento"
        Me.lblCedEmpadronamiento.Size = New System.Drawing.Size(120, 13)
        Me.lblCedEmpadronamiento.TabIndex = 10
        Me.lblCedEmpadronamiento.Text = "Ced. Empadronamiento:"
        '
        'lblRFC
        '
        Me.lblRFC.AutoSize = True
        Me.lblRFC.Location = New System.Drawing.Point(677, 55)
        Me.lblRFC.Name = "lblRFC"
        Me.lblRFC.Size = New System.Drawing.Size(31, 13)
        Me.lblRFC.TabIndex = 7
        Me.lblRFC.Text = "RFC:"
        '
        'lblDomicilio
        '
        Me.lblDomicilio.AutoSize = True
        Me.lblDomicilio.Location = New System.Drawing.Point(16, 55)
        Me.lblDomicilio.Name = "lblDomicilio"
        Me.lblDomicilio.Size = New System.Drawing.Size(49, 13)
        Me.lblDomicilio.TabIndex = 4
        Me.lblDomicilio.Text = "Domicilio"
        '
        'lblEtRepresentante
        '
        Me.lblEtRepresentante.AutoSize = True
        Me.lblEtRepresentante.Location = New System.Drawing.Point(312, 24)
        Me.lblEtRepresentante.Name = "lblEtRepresentante"
        Me.lblEtRepresentante.Size = New System.Drawing.Size(80, 13)
        Me.lblEtRepresentante.TabIndex = 1
        Me.lblEtRepresentante.Text = "Representante:"
        '
        'lblETEmpresa
        '
        Me.lblETEmpresa.AutoSize = True
        Me.lblETEmpresa.Location = New System.Drawing.Point(16, 24)
        Me.lblETEmpresa.Name = "lblETEmpresa"
        Me.lblETEmpresa.Size = New System.Drawing.Size(51, 13)
        Me.lblETEmpresa.TabIndex = 0
        Me.lblETEmpresa.Text = "Empresa:"
        '
        'frmOrdenCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(985, 632)
        Me.Controls.Add(Me.tbcOrdenesCompra)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrdenCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administrar Órdenes de Compra"
        Me.tbcOrdenesCompra.ResumeLayout(False)
        Me.tbpGenerarOrdenesCompra.ResumeLayout(False)
        Me.tbpGenerarOrdenesCompra.PerformLayout()
        Me.gpbPeriodoMinutasDesarrolladas.ResumeLayout(False)
        Me.gpbPeriodoMinutasDesarrolladas.PerformLayout()
        Me.gpbMinutasRDS.ResumeLayout(False)
        CType(Me.dgvMinutasDesarrolladas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbOpcionesSurtido.ResumeLayout(False)
        Me.gpbOpcionesSurtido.PerformLayout()
        Me.tbpCerrarOrdenesCompra.ResumeLayout(False)
        Me.tbpCerrarOrdenesCompra.PerformLayout()
        Me.gpbInformacionOrdenCompra.ResumeLayout(False)
        CType(Me.dgvDetalleOrdenCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbGruposAlimenticios.ResumeLayout(False)
        CType(Me.dgvGruposAlimenticios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbOrdenesCompra.ResumeLayout(False)
        CType(Me.dgvOrdenesCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbPeriodoOrdenesCompra.ResumeLayout(False)
        Me.gpbPeriodoOrdenesCompra.PerformLayout()
        Me.TabPage.ResumeLayout(False)
        Me.gpbBuscadorProveedores.ResumeLayout(False)
        Me.gpbBuscadorProveedores.PerformLayout()
        Me.gpbProveedores.ResumeLayout(False)
        CType(Me.dgvProveedores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAccionProveedor.ResumeLayout(False)
        Me.gpbInformacionProveedor.ResumeLayout(False)
        Me.gpbInformacionProveedor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
