<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambioTipoTutor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCambioTipoTutor))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gpbModificacion = New System.Windows.Forms.GroupBox()
        Me.txtFolioSolicitud = New System.Windows.Forms.TextBox()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.btnBuscaFolio = New System.Windows.Forms.Button()
        Me.txtTutor = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.lblMostrarTutor = New System.Windows.Forms.Label()
        Me.lblMostrarNombreNino = New System.Windows.Forms.Label()
        Me.lblMostrarCurpNino = New System.Windows.Forms.Label()
        Me.lblMostrarFolio = New System.Windows.Forms.Label()
        Me.dgvSSolicitudes = New System.Windows.Forms.DataGridView()
        Me.Folio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoTutor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurpNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tutor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FolioInternet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Observaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gpbSolicitudes = New System.Windows.Forms.GroupBox()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gpbModificacion.SuspendLayout()
        CType(Me.dgvSSolicitudes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbSolicitudes.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbModificacion
        '
        Me.gpbModificacion.Controls.Add(Me.txtFolioSolicitud)
        Me.gpbModificacion.Controls.Add(Me.txtFolio)
        Me.gpbModificacion.Controls.Add(Me.btnBuscaFolio)
        Me.gpbModificacion.Controls.Add(Me.txtTutor)
        Me.gpbModificacion.Controls.Add(Me.txtNombre)
        Me.gpbModificacion.Controls.Add(Me.txtCurp)
        Me.gpbModificacion.Controls.Add(Me.lblMostrarTutor)
        Me.gpbModificacion.Controls.Add(Me.lblMostrarNombreNino)
        Me.gpbModificacion.Controls.Add(Me.lblMostrarCurpNino)
        Me.gpbModificacion.Controls.Add(Me.lblMostrarFolio)
        Me.gpbModificacion.Location = New System.Drawing.Point(12, 12)
        Me.gpbModificacion.Name = "gpbModificacion"
        Me.gpbModificacion.Size = New System.Drawing.Size(818, 68)
        Me.gpbModificacion.TabIndex = 0
        Me.gpbModificacion.TabStop = False
        '
        'txtFolioSolicitud
        '
        Me.txtFolioSolicitud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolioSolicitud.Enabled = False
        Me.txtFolioSolicitud.Location = New System.Drawing.Point(9, 32)
        Me.txtFolioSolicitud.Name = "txtFolioSolicitud"
        Me.txtFolioSolicitud.Size = New System.Drawing.Size(90, 20)
        Me.txtFolioSolicitud.TabIndex = 10
        '
        'txtFolio
        '
        Me.txtFolio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolio.Enabled = False
        Me.txtFolio.Location = New System.Drawing.Point(738, 32)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(22, 20)
        Me.txtFolio.TabIndex = 9
        Me.txtFolio.Visible = False
        '
        'btnBuscaFolio
        '
        Me.btnBuscaFolio.BackColor = System.Drawing.Color.White
        Me.btnBuscaFolio.Image = CType(resources.GetObject("btnBuscaFolio.Image"), System.Drawing.Image)
        Me.btnBuscaFolio.Location = New System.Drawing.Point(766, 28)
        Me.btnBuscaFolio.Name = "btnBuscaFolio"
        Me.btnBuscaFolio.Size = New System.Drawing.Size(32, 24)
        Me.btnBuscaFolio.TabIndex = 8
        Me.btnBuscaFolio.UseVisualStyleBackColor = True
        '
        'txtTutor
        '
        Me.txtTutor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTutor.Enabled = False
        Me.txtTutor.Location = New System.Drawing.Point(501, 32)
        Me.txtTutor.Name = "txtTutor"
        Me.txtTutor.Size = New System.Drawing.Size(213, 20)
        Me.txtTutor.TabIndex = 7
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(269, 32)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(213, 20)
        Me.txtNombre.TabIndex = 6
        '
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Enabled = False
        Me.txtCurp.Location = New System.Drawing.Point(115, 32)
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Size = New System.Drawing.Size(134, 20)
        Me.txtCurp.TabIndex = 5
        '
        'lblMostrarTutor
        '
        Me.lblMostrarTutor.AutoSize = True
        Me.lblMostrarTutor.Location = New System.Drawing.Point(498, 16)
        Me.lblMostrarTutor.Name = "lblMostrarTutor"
        Me.lblMostrarTutor.Size = New System.Drawing.Size(32, 13)
        Me.lblMostrarTutor.TabIndex = 3
        Me.lblMostrarTutor.Text = "Tutor"
        '
        'lblMostrarNombreNino
        '
        Me.lblMostrarNombreNino.AutoSize = True
        Me.lblMostrarNombreNino.Location = New System.Drawing.Point(266, 14)
        Me.lblMostrarNombreNino.Name = "lblMostrarNombreNino"
        Me.lblMostrarNombreNino.Size = New System.Drawing.Size(44, 13)
        Me.lblMostrarNombreNino.TabIndex = 2
        Me.lblMostrarNombreNino.Text = "Nombre"
        '
        'lblMostrarCurpNino
        '
        Me.lblMostrarCurpNino.AutoSize = True
        Me.lblMostrarCurpNino.Location = New System.Drawing.Point(112, 14)
        Me.lblMostrarCurpNino.Name = "lblMostrarCurpNino"
        Me.lblMostrarCurpNino.Size = New System.Drawing.Size(62, 13)
        Me.lblMostrarCurpNino.TabIndex = 1
        Me.lblMostrarCurpNino.Text = "CURP Niño"
        '
        'lblMostrarFolio
        '
        Me.lblMostrarFolio.AutoSize = True
        Me.lblMostrarFolio.Location = New System.Drawing.Point(6, 16)
        Me.lblMostrarFolio.Name = "lblMostrarFolio"
        Me.lblMostrarFolio.Size = New System.Drawing.Size(29, 13)
        Me.lblMostrarFolio.TabIndex = 0
        Me.lblMostrarFolio.Text = "Folio"
        '
        'dgvSSolicitudes
        '
        Me.dgvSSolicitudes.AllowUserToAddRows = False
        Me.dgvSSolicitudes.AllowUserToDeleteRows = False
        Me.dgvSSolicitudes.AllowUserToOrderColumns = True
        Me.dgvSSolicitudes.AllowUserToResizeRows = False
        Me.dgvSSolicitudes.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSSolicitudes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSSolicitudes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSSolicitudes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Folio, Me.TipoTutor, Me.Nombre, Me.CurpNino, Me.Tutor, Me.Sala, Me.FolioInternet, Me.Observaciones})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSSolicitudes.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvSSolicitudes.Location = New System.Drawing.Point(9, 19)
        Me.dgvSSolicitudes.MultiSelect = False
        Me.dgvSSolicitudes.Name = "dgvSSolicitudes"
        Me.dgvSSolicitudes.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSSolicitudes.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSSolicitudes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSSolicitudes.Size = New System.Drawing.Size(789, 279)
        Me.dgvSSolicitudes.TabIndex = 1
        '
        'Folio
        '
        Me.Folio.HeaderText = "Folio"
        Me.Folio.Name = "Folio"
        Me.Folio.ReadOnly = True
        Me.Folio.Width = 85
        '
        'TipoTutor
        '
        Me.TipoTutor.HeaderText = "Tipo Tutor"
        Me.TipoTutor.Name = "TipoTutor"
        Me.TipoTutor.ReadOnly = True
        Me.TipoTutor.Width = 85
        '
        'Nombre
        '
        Me.Nombre.HeaderText = "Nombre"
        Me.Nombre.Name = "Nombre"
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 225
        '
        'CurpNino
        '
        Me.CurpNino.HeaderText = "CURP Niño"
        Me.CurpNino.Name = "CurpNino"
        Me.CurpNino.ReadOnly = True
        Me.CurpNino.Width = 140
        '
        'Tutor
        '
        Me.Tutor.HeaderText = "Tutor"
        Me.Tutor.Name = "Tutor"
        Me.Tutor.ReadOnly = True
        Me.Tutor.Width = 225
        '
        'Sala
        '
        Me.Sala.HeaderText = "Sala"
        Me.Sala.Name = "Sala"
        Me.Sala.ReadOnly = True
        '
        'FolioInternet
        '
        Me.FolioInternet.HeaderText = "Folio Internet"
        Me.FolioInternet.Name = "FolioInternet"
        Me.FolioInternet.ReadOnly = True
        '
        'Observaciones
        '
        Me.Observaciones.HeaderText = "Observaciones"
        Me.Observaciones.Name = "Observaciones"
        Me.Observaciones.ReadOnly = True
        '
        'gpbSolicitudes
        '
        Me.gpbSolicitudes.Controls.Add(Me.dgvSSolicitudes)
        Me.gpbSolicitudes.Location = New System.Drawing.Point(12, 86)
        Me.gpbSolicitudes.Name = "gpbSolicitudes"
        Me.gpbSolicitudes.Size = New System.Drawing.Size(818, 314)
        Me.gpbSolicitudes.TabIndex = 2
        Me.gpbSolicitudes.TabStop = False
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(664, 407)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 3
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(755, 407)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmCambioTipoTutor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(851, 443)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.gpbSolicitudes)
        Me.Controls.Add(Me.gpbModificacion)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCambioTipoTutor"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambio Tipo Tutor"
        Me.gpbModificacion.ResumeLayout(False)
        Me.gpbModificacion.PerformLayout()
        CType(Me.dgvSSolicitudes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbSolicitudes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gpbModificacion As System.Windows.Forms.GroupBox
    Friend WithEvents lblMostrarFolio As System.Windows.Forms.Label
    Friend WithEvents lblMostrarTutor As System.Windows.Forms.Label
    Friend WithEvents lblMostrarNombreNino As System.Windows.Forms.Label
    Friend WithEvents lblMostrarCurpNino As System.Windows.Forms.Label
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents txtTutor As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscaFolio As System.Windows.Forms.Button
    Friend WithEvents dgvSSolicitudes As System.Windows.Forms.DataGridView
    Friend WithEvents Folio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoTutor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CurpNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tutor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolioInternet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Observaciones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gpbSolicitudes As System.Windows.Forms.GroupBox
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents txtFolio As System.Windows.Forms.TextBox
    Friend WithEvents txtFolioSolicitud As System.Windows.Forms.TextBox
End Class
