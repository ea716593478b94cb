<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefinirContinuidadServicio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDefinirContinuidadServicio))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gbxAcciones = New System.Windows.Forms.GroupBox()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.btnBuscaFolio = New System.Windows.Forms.Button()
        Me.gbxFolio = New System.Windows.Forms.GroupBox()
        Me.gbxSolicitudes = New System.Windows.Forms.GroupBox()
        Me.dgvSolicitudes = New System.Windows.Forms.DataGridView()
        Me.FolioColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoTutorColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NombreColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CURPNinoColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SalaColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FolioInternetColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContinuidadColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FechaEmisionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ObservacionesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbxObservaciones = New System.Windows.Forms.GroupBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.rbtNo = New System.Windows.Forms.RadioButton()
        Me.rbtSi = New System.Windows.Forms.RadioButton()
        Me.lblContServicio = New System.Windows.Forms.Label()
        Me.lblEtNombre = New System.Windows.Forms.Label()
        Me.txtFechaEmision = New System.Windows.Forms.TextBox()
        Me.lblObservaciones = New System.Windows.Forms.Label()
        Me.lblFechaEmision = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.gbxAcciones.SuspendLayout()
        Me.gbxFolio.SuspendLayout()
        Me.gbxSolicitudes.SuspendLayout()
        CType(Me.dgvSolicitudes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxObservaciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxAcciones
        '
        Me.gbxAcciones.Controls.Add(Me.btnCancelar)
        Me.gbxAcciones.Controls.Add(Me.btnModificar)
        Me.gbxAcciones.Location = New System.Drawing.Point(12, 12)
        Me.gbxAcciones.Name = "gbxAcciones"
        Me.gbxAcciones.Size = New System.Drawing.Size(231, 59)
        Me.gbxAcciones.TabIndex = 0
        Me.gbxAcciones.TabStop = False
        Me.gbxAcciones.Text = "Accion"
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(122, 23)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 1
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(22, 23)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 0
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.Location = New System.Drawing.Point(112, 16)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(0, 13)
        Me.lblNombre.TabIndex = 1
        '
        'txtFolio
        '
        Me.txtFolio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolio.Enabled = False
        Me.txtFolio.Location = New System.Drawing.Point(28, 23)
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(132, 20)
        Me.txtFolio.TabIndex = 11
        '
        'btnBuscaFolio
        '
        Me.btnBuscaFolio.BackColor = System.Drawing.Color.White
        Me.btnBuscaFolio.Image = CType(resources.GetObject("btnBuscaFolio.Image"), System.Drawing.Image)
        Me.btnBuscaFolio.Location = New System.Drawing.Point(177, 19)
        Me.btnBuscaFolio.Name = "btnBuscaFolio"
        Me.btnBuscaFolio.Size = New System.Drawing.Size(32, 24)
        Me.btnBuscaFolio.TabIndex = 10
        Me.btnBuscaFolio.UseVisualStyleBackColor = True
        '
        'gbxFolio
        '
        Me.gbxFolio.Controls.Add(Me.btnBuscaFolio)
        Me.gbxFolio.Controls.Add(Me.txtFolio)
        Me.gbxFolio.Location = New System.Drawing.Point(583, 12)
        Me.gbxFolio.Name = "gbxFolio"
        Me.gbxFolio.Size = New System.Drawing.Size(228, 59)
        Me.gbxFolio.TabIndex = 12
        Me.gbxFolio.TabStop = False
        Me.gbxFolio.Text = "Folio"
        '
        'gbxSolicitudes
        '
        Me.gbxSolicitudes.Controls.Add(Me.dgvSolicitudes)
        Me.gbxSolicitudes.Location = New System.Drawing.Point(13, 77)
        Me.gbxSolicitudes.Name = "gbxSolicitudes"
        Me.gbxSolicitudes.Size = New System.Drawing.Size(798, 272)
        Me.gbxSolicitudes.TabIndex = 13
        Me.gbxSolicitudes.TabStop = False
        Me.gbxSolicitudes.Text = "Solicitudes"
        '
        'dgvSolicitudes
        '
        Me.dgvSolicitudes.AllowUserToAddRows = False
        Me.dgvSolicitudes.AllowUserToDeleteRows = False
        Me.dgvSolicitudes.AllowUserToResizeRows = False
        Me.dgvSolicitudes.BackgroundColor = System.Drawing.Color.White
        Me.dgvSolicitudes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSolicitudes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FolioColumn, Me.TipoTutorColumn, Me.NombreColumn, Me.CURPNinoColumn, Me.SalaColumn, Me.FolioInternetColumn, Me.ContinuidadColumn, Me.FechaEmisionColumn, Me.ObservacionesColumn})
        Me.dgvSolicitudes.Location = New System.Drawing.Point(16, 19)
        Me.dgvSolicitudes.MultiSelect = False
        Me.dgvSolicitudes.Name = "dgvSolicitudes"
        Me.dgvSolicitudes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSolicitudes.Size = New System.Drawing.Size(763, 238)
        Me.dgvSolicitudes.TabIndex = 0
        '
        'FolioColumn
        '
        Me.FolioColumn.DataPropertyName = "FolioColumn"
        Me.FolioColumn.HeaderText = "Folio"
        Me.FolioColumn.Name = "FolioColumn"
        Me.FolioColumn.ReadOnly = True
        Me.FolioColumn.Width = 80
        '
        'TipoTutorColumn
        '
        Me.TipoTutorColumn.DataPropertyName = "TipoTutorColumn"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TipoTutorColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.TipoTutorColumn.HeaderText = "Tipo de Tutor"
        Me.TipoTutorColumn.Name = "TipoTutorColumn"
        Me.TipoTutorColumn.ReadOnly = True
        Me.TipoTutorColumn.Width = 50
        '
        'NombreColumn
        '
        Me.NombreColumn.DataPropertyName = "NombreColumn"
        Me.NombreColumn.HeaderText = "Nombre"
        Me.NombreColumn.Name = "NombreColumn"
        Me.NombreColumn.ReadOnly = True
        Me.NombreColumn.Width = 190
        '
        'CURPNinoColumn
        '
        Me.CURPNinoColumn.DataPropertyName = "CURPNinoColumn"
        Me.CURPNinoColumn.HeaderText = "CURP Niño"
        Me.CURPNinoColumn.Name = "CURPNinoColumn"
        Me.CURPNinoColumn.ReadOnly = True
        Me.CURPNinoColumn.Width = 120
        '
        'SalaColumn
        '
        Me.SalaColumn.DataPropertyName = "SalaColumn"
        Me.SalaColumn.HeaderText = "Sala"
        Me.SalaColumn.Name = "SalaColumn"
        Me.SalaColumn.ReadOnly = True
        '
        'FolioInternetColumn
        '
        Me.FolioInternetColumn.DataPropertyName = "FolioInternetColumn"
        Me.FolioInternetColumn.HeaderText = "Folio Internet"
        Me.FolioInternetColumn.Name = "FolioInternetColumn"
        Me.FolioInternetColumn.ReadOnly = True
        Me.FolioInternetColumn.Width = 80
        '
        'ContinuidadColumn
        '
        Me.ContinuidadColumn.DataPropertyName = "ContinuidadColumn"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ContinuidadColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.ContinuidadColumn.HeaderText = "Continuidad en el Servicio"
        Me.ContinuidadColumn.Name = "ContinuidadColumn"
        Me.ContinuidadColumn.Width = 80
        '
        'FechaEmisionColumn
        '
        Me.FechaEmisionColumn.DataPropertyName = "FechaEmisionColumn"
        Me.FechaEmisionColumn.HeaderText = "Fecha Emision"
        Me.FechaEmisionColumn.Name = "FechaEmisionColumn"
        Me.FechaEmisionColumn.ReadOnly = True
        Me.FechaEmisionColumn.Visible = False
        Me.FechaEmisionColumn.Width = 5
        '
        'ObservacionesColumn
        '
        Me.ObservacionesColumn.DataPropertyName = "ObservacionesColumn"
        Me.ObservacionesColumn.HeaderText = "Observaciones"
        Me.ObservacionesColumn.Name = "ObservacionesColumn"
        Me.ObservacionesColumn.ReadOnly = True
        Me.ObservacionesColumn.Visible = False
        '
        'gbxObservaciones
        '
        Me.gbxObservaciones.Controls.Add(Me.txtObservaciones)
        Me.gbxObservaciones.Controls.Add(Me.rbtNo)
        Me.gbxObservaciones.Controls.Add(Me.rbtSi)
        Me.gbxObservaciones.Controls.Add(Me.lblContServicio)
        Me.gbxObservaciones.Controls.Add(Me.lblEtNombre)
        Me.gbxObservaciones.Controls.Add(Me.txtFechaEmision)
        Me.gbxObservaciones.Controls.Add(Me.lblObservaciones)
        Me.gbxObservaciones.Controls.Add(Me.lblFechaEmision)
        Me.gbxObservaciones.Controls.Add(Me.lblNombre)
        Me.gbxObservaciones.Location = New System.Drawing.Point(13, 355)
        Me.gbxObservaciones.Name = "gbxObservaciones"
        Me.gbxObservaciones.Size = New System.Drawing.Size(798, 153)
        Me.gbxObservaciones.TabIndex = 14
        Me.gbxObservaciones.TabStop = False
        '
        'txtObservaciones
        '
        Me.txtObservaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservaciones.Location = New System.Drawing.Point(115, 113)
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(664, 20)
        Me.txtObservaciones.TabIndex = 10
        '
        'rbtNo
        '
        Me.rbtNo.AutoSize = True
        Me.rbtNo.Location = New System.Drawing.Point(211, 46)
        Me.rbtNo.Name = "rbtNo"
        Me.rbtNo.Size = New System.Drawing.Size(39, 17)
        Me.rbtNo.TabIndex = 8
        Me.rbtNo.Text = "No"
        Me.rbtNo.UseVisualStyleBackColor = True
        '
        'rbtSi
        '
        Me.rbtSi.AutoSize = True
        Me.rbtSi.Location = New System.Drawing.Point(162, 46)
        Me.rbtSi.Name = "rbtSi"
        Me.rbtSi.Size = New System.Drawing.Size(34, 17)
        Me.rbtSi.TabIndex = 7
        Me.rbtSi.Text = "Si"
        Me.rbtSi.UseVisualStyleBackColor = True
        '
        'lblContServicio
        '
        Me.lblContServicio.AutoSize = True
        Me.lblContServicio.Location = New System.Drawing.Point(16, 48)
        Me.lblContServicio.Name = "lblContServicio"
        Me.lblContServicio.Size = New System.Drawing.Size(130, 13)
        Me.lblContServicio.TabIndex = 6
        Me.lblContServicio.Text = "Continuidad en el Servicio"
        '
        'lblEtNombre
        '
        Me.lblEtNombre.AutoSize = True
        Me.lblEtNombre.Location = New System.Drawing.Point(16, 16)
        Me.lblEtNombre.Name = "lblEtNombre"
        Me.lblEtNombre.Size = New System.Drawing.Size(44, 13)
        Me.lblEtNombre.TabIndex = 5
        Me.lblEtNombre.Text = "Nombre"
        '
        'txtFechaEmision
        '
        Me.txtFechaEmision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFechaEmision.Location = New System.Drawing.Point(115, 79)
        Me.txtFechaEmision.Name = "txtFechaEmision"
        Me.txtFechaEmision.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaEmision.TabIndex = 2
        '
        'lblObservaciones
        '
        Me.lblObservaciones.AutoSize = True
        Me.lblObservaciones.Location = New System.Drawing.Point(18, 113)
        Me.lblObservaciones.Name = "lblObservaciones"
        Me.lblObservaciones.Size = New System.Drawing.Size(78, 13)
        Me.lblObservaciones.TabIndex = 1
        Me.lblObservaciones.Text = "Observaciones"
        '
        'lblFechaEmision
        '
        Me.lblFechaEmision.AutoSize = True
        Me.lblFechaEmision.Location = New System.Drawing.Point(18, 81)
        Me.lblFechaEmision.Name = "lblFechaEmision"
        Me.lblFechaEmision.Size = New System.Drawing.Size(76, 13)
        Me.lblFechaEmision.TabIndex = 0
        Me.lblFechaEmision.Text = "Fecha Emisión"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(644, 514)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 15
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(736, 514)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 16
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmDefinirContinuidadServicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(823, 548)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbxObservaciones)
        Me.Controls.Add(Me.gbxSolicitudes)
        Me.Controls.Add(Me.gbxFolio)
        Me.Controls.Add(Me.gbxAcciones)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefinirContinuidadServicio"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Continuidad del Servicio"
        Me.gbxAcciones.ResumeLayout(False)
        Me.gbxFolio.ResumeLayout(False)
        Me.gbxFolio.PerformLayout()
        Me.gbxSolicitudes.ResumeLayout(False)
        CType(Me.dgvSolicitudes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxObservaciones.ResumeLayout(False)
        Me.gbxObservaciones.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxAcciones As System.Windows.Forms.GroupBox
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtFolio As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscaFolio As System.Windows.Forms.Button
    Friend WithEvents gbxFolio As System.Windows.Forms.GroupBox
    Friend WithEvents gbxSolicitudes As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSolicitudes As System.Windows.Forms.DataGridView
    Friend WithEvents gbxObservaciones As System.Windows.Forms.GroupBox
    Friend WithEvents txtFechaEmision As System.Windows.Forms.TextBox
    Friend WithEvents lblObservaciones As System.Windows.Forms.Label
    Friend WithEvents lblFechaEmision As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents rbtNo As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSi As System.Windows.Forms.RadioButton
    Friend WithEvents lblContServicio As System.Windows.Forms.Label
    Friend WithEvents lblEtNombre As System.Windows.Forms.Label
    Friend WithEvents FolioColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoTutorColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NombreColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CURPNinoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SalaColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolioInternetColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContinuidadColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaEmisionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ObservacionesColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
End Class
