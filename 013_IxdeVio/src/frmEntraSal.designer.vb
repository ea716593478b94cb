Imports BELDETOR.Framework.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntraSal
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
        Me.gbCambioSala = New System.Windows.Forms.GroupBox
        Me.btnConsultar = New System.Windows.Forms.Button
        Me.dtMes = New System.Windows.Forms.DateTimePicker
        Me.cbTurno = New System.Windows.Forms.ComboBox
        Me.cbsala = New System.Windows.Forms.ComboBox
        Me.lblMes = New System.Windows.Forms.Label
        Me.lblTurno = New System.Windows.Forms.Label
        Me.lblSala = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dgvEntradas = New System.Windows.Forms.DataGridView
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sHora = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombrePersonaAut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sAsistencia = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgvSalidas = New System.Windows.Forms.DataGridView
        Me.sCURPNino1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreNino1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sHora1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombrePersonaAut1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sAsistencia1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblEntraron = New System.Windows.Forms.Label
        Me.lblSalieron = New System.Windows.Forms.Label
        Me.lblPermanecen = New System.Windows.Forms.Label
        Me.txtEntraron = New System.Windows.Forms.TextBox
        Me.txtSalieron = New System.Windows.Forms.TextBox
        Me.txtPermanecen = New System.Windows.Forms.TextBox
        Me.btnLimpiar = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.gbCambioSala.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvEntradas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvSalidas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbCambioSala
        '
        Me.gbCambioSala.Controls.Add(Me.btnConsultar)
        Me.gbCambioSala.Controls.Add(Me.dtMes)
        Me.gbCambioSala.Controls.Add(Me.cbTurno)
        Me.gbCambioSala.Controls.Add(Me.cbsala)
        Me.gbCambioSala.Controls.Add(Me.lblMes)
        Me.gbCambioSala.Controls.Add(Me.lblTurno)
        Me.gbCambioSala.Controls.Add(Me.lblSala)
        Me.gbCambioSala.Location = New System.Drawing.Point(8, 8)
        Me.gbCambioSala.Name = "gbCambioSala"
        Me.gbCambioSala.Size = New System.Drawing.Size(720, 56)
        Me.gbCambioSala.TabIndex = 0
        Me.gbCambioSala.TabStop = False
        Me.gbCambioSala.Text = "Cambio de Sala"
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(584, 24)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(104, 24)
        Me.btnConsultar.TabIndex = 6
        Me.btnConsultar.Text = "Consultar"
        Me.btnConsultar.UseVisualStyleBackColor = True
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "dd/MMMM/yyyy"
        Me.dtMes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(410, 24)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.Size = New System.Drawing.Size(144, 21)
        Me.dtMes.TabIndex = 5
        '
        'cbTurno
        '
        Me.cbTurno.FormattingEnabled = True
        Me.cbTurno.Location = New System.Drawing.Point(250, 24)
        Me.cbTurno.Name = "cbTurno"
        Me.cbTurno.Size = New System.Drawing.Size(112, 21)
        Me.cbTurno.TabIndex = 3
        '
        'cbsala
        '
        Me.cbsala.FormattingEnabled = True
        Me.cbsala.Location = New System.Drawing.Point(41, 24)
        Me.cbsala.Name = "cbsala"
        Me.cbsala.Size = New System.Drawing.Size(160, 21)
        Me.cbsala.TabIndex = 1
        '
        'lblMes
        '
        Me.lblMes.AutoSize = True
        Me.lblMes.Location = New System.Drawing.Point(371, 27)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(33, 13)
        Me.lblMes.TabIndex = 4
        Me.lblMes.Text = "Mes :"
        '
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.Location = New System.Drawing.Point(207, 26)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Size = New System.Drawing.Size(41, 13)
        Me.lblTurno.TabIndex = 2
        Me.lblTurno.Text = "Turno :"
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(6, 26)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Size = New System.Drawing.Size(34, 13)
        Me.lblSala.TabIndex = 0
        Me.lblSala.Text = "Sala :"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvEntradas)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(738, 254)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ENTRADAS"
        '
        'dgvEntradas
        '
        Me.dgvEntradas.AllowUserToAddRows = False
        Me.dgvEntradas.AllowUserToDeleteRows = False
        Me.dgvEntradas.AllowUserToOrderColumns = True
        Me.dgvEntradas.AllowUserToResizeRows = False
        Me.dgvEntradas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEntradas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino, Me.sNombreNino, Me.sHora, Me.sNombrePersonaAut, Me.sAsistencia})
        Me.dgvEntradas.Location = New System.Drawing.Point(8, 16)
        Me.dgvEntradas.Name = "dgvEntradas"
        Me.dgvEntradas.ReadOnly = True
        Me.dgvEntradas.Size = New System.Drawing.Size(721, 232)
        Me.dgvEntradas.TabIndex = 0
        Me.dgvEntradas.AutoGenerateColumns = False
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "CURP"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 150
        '
        'sNombreNino
        '
        Me.sNombreNino.HeaderText = "Nombre"
        Me.sNombreNino.Name = "sNombreNino"
        Me.sNombreNino.ReadOnly = True
        Me.sNombreNino.Width = 200
        '
        'sHora
        '
        Me.sHora.HeaderText = "Hora"
        Me.sHora.Name = "sHora"
        Me.sHora.ReadOnly = True
        Me.sHora.Width = 40
        '
        'sNombrePersonaAut
        '
        Me.sNombrePersonaAut.HeaderText = "Recoge"
        Me.sNombrePersonaAut.Name = "sNombrePersonaAut"
        Me.sNombrePersonaAut.ReadOnly = True
        Me.sNombrePersonaAut.Width = 200
        '
        'sAsistencia
        '
        Me.sAsistencia.HeaderText = "Asistencia"
        Me.sAsistencia.Name = "sAsistencia"
        Me.sAsistencia.ReadOnly = True
        Me.sAsistencia.Width = 70
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvSalidas)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 334)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(738, 245)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "SALIDAS"
        '
        'dgvSalidas
        '
        Me.dgvSalidas.AllowUserToAddRows = False
        Me.dgvSalidas.AllowUserToDeleteRows = False
        Me.dgvSalidas.AllowUserToOrderColumns = True
        Me.dgvSalidas.AllowUserToResizeRows = False
        Me.dgvSalidas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSalidas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino1, Me.sNombreNino1, Me.sHora1, Me.sNombrePersonaAut1, Me.sAsistencia1})
        Me.dgvSalidas.Location = New System.Drawing.Point(8, 19)
        Me.dgvSalidas.Name = "dgvSalidas"
        Me.dgvSalidas.ReadOnly = True
        Me.dgvSalidas.Size = New System.Drawing.Size(721, 220)
        Me.dgvSalidas.TabIndex = 0
        Me.dgvSalidas.AutoGenerateColumns = False
        '
        'sCURPNino1
        '
        Me.sCURPNino1.HeaderText = "CURP"
        Me.sCURPNino1.Name = "sCURPNino1"
        Me.sCURPNino1.ReadOnly = True
        Me.sCURPNino1.Width = 150
        '
        'sNombreNino1
        '
        Me.sNombreNino1.HeaderText = "Nombre"
        Me.sNombreNino1.Name = "sNombreNino1"
        Me.sNombreNino1.ReadOnly = True
        Me.sNombreNino1.Width = 200
        '
        'sHora1
        '
        Me.sHora1.HeaderText = "Hora"
        Me.sHora1.Name = "sHora1"
        Me.sHora1.ReadOnly = True
        Me.sHora1.Width = 40
        '
        'sNombrePersonaAut1
        '
        Me.sNombrePersonaAut1.HeaderText = "Recoge"
        Me.sNombrePersonaAut1.Name = "sNombrePersonaAut1"
        Me.sNombrePersonaAut1.ReadOnly = True
        Me.sNombrePersonaAut1.Width = 200
        '
        'sAsistencia1
        '
        Me.sAsistencia1.HeaderText = "Asistencia"
        Me.sAsistencia1.Name = "sAsistencia1"
        Me.sAsistencia1.ReadOnly = True
        Me.sAsistencia1.Width = 70
        '
        'lblEntraron
        '
        Me.lblEntraron.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEntraron.AutoSize = True
        Me.lblEntraron.Location = New System.Drawing.Point(8, 593)
        Me.lblEntraron.Name = "lblEntraron"
        Me.lblEntraron.Size = New System.Drawing.Size(53, 13)
        Me.lblEntraron.TabIndex = 3
        Me.lblEntraron.Text = "Entraron :"
        '
        'lblSalieron
        '
        Me.lblSalieron.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSalieron.AutoSize = True
        Me.lblSalieron.Location = New System.Drawing.Point(120, 593)
        Me.lblSalieron.Name = "lblSalieron"
        Me.lblSalieron.Size = New System.Drawing.Size(51, 13)
        Me.lblSalieron.TabIndex = 5
        Me.lblSalieron.Text = "Salieron :"
        '
        'lblPermanecen
        '
        Me.lblPermanecen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPermanecen.AutoSize = True
        Me.lblPermanecen.Location = New System.Drawing.Point(232, 593)
        Me.lblPermanecen.Name = "lblPermanecen"
        Me.lblPermanecen.Size = New System.Drawing.Size(73, 13)
        Me.lblPermanecen.TabIndex = 7
        Me.lblPermanecen.Text = "Permanecen :"
        '
        'txtEntraron
        '
        Me.txtEntraron.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtEntraron.Enabled = False
        Me.txtEntraron.Location = New System.Drawing.Point(64, 591)
        Me.txtEntraron.Name = "txtEntraron"
        Me.txtEntraron.Size = New System.Drawing.Size(48, 20)
        Me.txtEntraron.TabIndex = 4
        Me.txtEntraron.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSalieron
        '
        Me.txtSalieron.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSalieron.Enabled = False
        Me.txtSalieron.Location = New System.Drawing.Point(175, 591)
        Me.txtSalieron.Name = "txtSalieron"
        Me.txtSalieron.Size = New System.Drawing.Size(48, 20)
        Me.txtSalieron.TabIndex = 6
        Me.txtSalieron.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPermanecen
        '
        Me.txtPermanecen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPermanecen.Enabled = False
        Me.txtPermanecen.Location = New System.Drawing.Point(303, 591)
        Me.txtPermanecen.Name = "txtPermanecen"
        Me.txtPermanecen.Size = New System.Drawing.Size(48, 20)
        Me.txtPermanecen.TabIndex = 8
        Me.txtPermanecen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(582, 593)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(76, 23)
        Me.btnLimpiar.TabIndex = 9
        Me.btnLimpiar.Text = "&Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(670, 593)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(76, 23)
        Me.btnSalir.TabIndex = 10
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmEntraSal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(755, 625)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.txtPermanecen)
        Me.Controls.Add(Me.txtSalieron)
        Me.Controls.Add(Me.txtEntraron)
        Me.Controls.Add(Me.lblPermanecen)
        Me.Controls.Add(Me.lblSalieron)
        Me.Controls.Add(Me.lblEntraron)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbCambioSala)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntraSal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta de Entradas y Salidas"
        Me.gbCambioSala.ResumeLayout(False)
        Me.gbCambioSala.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvEntradas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvSalidas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbCambioSala As System.Windows.Forms.GroupBox
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents lblTurno As System.Windows.Forms.Label
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents cbsala As System.Windows.Forms.ComboBox
    Friend WithEvents cbTurno As System.Windows.Forms.ComboBox
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvEntradas As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSalidas As System.Windows.Forms.DataGridView
    Friend WithEvents lblEntraron As System.Windows.Forms.Label
    Friend WithEvents lblSalieron As System.Windows.Forms.Label
    Friend WithEvents lblPermanecen As System.Windows.Forms.Label
    Friend WithEvents txtEntraron As System.Windows.Forms.TextBox
    Friend WithEvents txtSalieron As System.Windows.Forms.TextBox
    Friend WithEvents txtPermanecen As System.Windows.Forms.TextBox
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents sCURPNino As DataGridViewTextBoxColumn
    Friend WithEvents sNombreNino As DataGridViewTextBoxColumn
    Friend WithEvents sHora As DataGridViewTextBoxColumn
    Friend WithEvents sNombrePersonaAut As DataGridViewTextBoxColumn
    Friend WithEvents sAsistencia As DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino1 As DataGridViewTextBoxColumn
    Friend WithEvents sNombreNino1 As DataGridViewTextBoxColumn
    Friend WithEvents sHora1 As DataGridViewTextBoxColumn
    Friend WithEvents sNombrePersonaAut1 As DataGridViewTextBoxColumn
    Friend WithEvents sAsistencia1 As DataGridViewTextBoxColumn

End Class
