<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSrvWindows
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSrvWindows))
        Me.gbValoresActuales = New System.Windows.Forms.GroupBox()
        Me.txtHoraFinOriginal = New System.Windows.Forms.TextBox()
        Me.txtHoraIniOriginal = New System.Windows.Forms.TextBox()
        Me.txtNumIntOriginal = New System.Windows.Forms.TextBox()
        Me.lblHrsFinAct = New System.Windows.Forms.Label()
        Me.lblFinSyncAct = New System.Windows.Forms.Label()
        Me.lblHrsInicioAct = New System.Windows.Forms.Label()
        Me.lblInicioSyncAct = New System.Windows.Forms.Label()
        Me.lblSyncDiaAct = New System.Windows.Forms.Label()
        Me.gbValoresModificar = New System.Windows.Forms.GroupBox()
        Me.cbHoraFin = New System.Windows.Forms.ComboBox()
        Me.cbHoraInicio = New System.Windows.Forms.ComboBox()
        Me.cbNumIntentos = New System.Windows.Forms.ComboBox()
        Me.lblHrsFinMod = New System.Windows.Forms.Label()
        Me.lblFinSyncMod = New System.Windows.Forms.Label()
        Me.lblHrsInicioMod = New System.Windows.Forms.Label()
        Me.lblInicioSyncMod = New System.Windows.Forms.Label()
        Me.lblSyncDiaMod = New System.Windows.Forms.Label()
        Me.gbEstatusActual = New System.Windows.Forms.GroupBox()
        Me.btnDetener = New System.Windows.Forms.Button()
        Me.btnPausar = New System.Windows.Forms.Button()
        Me.btnIniciar = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.txtEstadoServicio = New System.Windows.Forms.TextBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.gbValoresActuales.SuspendLayout
        Me.gbValoresModificar.SuspendLayout
        Me.gbEstatusActual.SuspendLayout
        Me.SuspendLayout
        '
        'gbValoresActuales
        '
        Me.gbValoresActuales.Controls.Add(Me.txtHoraFinOriginal)
        Me.gbValoresActuales.Controls.Add(Me.txtHoraIniOriginal)
        Me.gbValoresActuales.Controls.Add(Me.txtNumIntOriginal)
        Me.gbValoresActuales.Controls.Add(Me.lblHrsFinAct)
        Me.gbValoresActuales.Controls.Add(Me.lblFinSyncAct)
        Me.gbValoresActuales.Controls.Add(Me.lblHrsInicioAct)
        Me.gbValoresActuales.Controls.Add(Me.lblInicioSyncAct)
        Me.gbValoresActuales.Controls.Add(Me.lblSyncDiaAct)
        Me.gbValoresActuales.Location = New System.Drawing.Point(8, 8)
        Me.gbValoresActuales.Name = "gbValoresActuales"
        Me.gbValoresActuales.Size = New System.Drawing.Size(168, 176)
        Me.gbValoresActuales.TabIndex = 0
        Me.gbValoresActuales.TabStop = false
        Me.gbValoresActuales.Text = "Valores Actuales:"
        '
        'txtHoraFinOriginal
        '
        Me.txtHoraFinOriginal.BackColor = System.Drawing.Color.White
        Me.txtHoraFinOriginal.Location = New System.Drawing.Point(16, 136)
        Me.txtHoraFinOriginal.Name = "txtHoraFinOriginal"
        Me.txtHoraFinOriginal.ReadOnly = true
        Me.txtHoraFinOriginal.Size = New System.Drawing.Size(88, 20)
        Me.txtHoraFinOriginal.TabIndex = 6
        Me.txtHoraFinOriginal.TabStop = false
        Me.txtHoraFinOriginal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHoraIniOriginal
        '
        Me.txtHoraIniOriginal.BackColor = System.Drawing.Color.White
        Me.txtHoraIniOriginal.Location = New System.Drawing.Point(16, 88)
        Me.txtHoraIniOriginal.Name = "txtHoraIniOriginal"
        Me.txtHoraIniOriginal.ReadOnly = true
        Me.txtHoraIniOriginal.Size = New System.Drawing.Size(88, 20)
        Me.txtHoraIniOriginal.TabIndex = 3
        Me.txtHoraIniOriginal.TabStop = false
        Me.txtHoraIniOriginal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumIntOriginal
        '
        Me.txtNumIntOriginal.BackColor = System.Drawing.Color.White
        Me.txtNumIntOriginal.Location = New System.Drawing.Point(16, 40)
        Me.txtNumIntOriginal.Name = "txtNumIntOriginal"
        Me.txtNumIntOriginal.ReadOnly = true
        Me.txtNumIntOriginal.Size = New System.Drawing.Size(88, 20)
        Me.txtNumIntOriginal.TabIndex = 1
        Me.txtNumIntOriginal.TabStop = false
        Me.txtNumIntOriginal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHrsFinAct
        '
        Me.lblHrsFinAct.AutoSize = true
        Me.lblHrsFinAct.Location = New System.Drawing.Point(104, 136)
        Me.lblHrsFinAct.Name = "lblHrsFinAct"
        Me.lblHrsFinAct.Size = New System.Drawing.Size(26, 13)
        Me.lblHrsFinAct.TabIndex = 7
        Me.lblHrsFinAct.Text = "Hrs."
        '
        'lblFinSyncAct
        '
        Me.lblFinSyncAct.AutoSize = true
        Me.lblFinSyncAct.Location = New System.Drawing.Point(16, 120)
        Me.lblFinSyncAct.Name = "lblFinSyncAct"
        Me.lblFinSyncAct.Size = New System.Drawing.Size(125, 13)
        Me.lblFinSyncAct.TabIndex = 5
        Me.lblFinSyncAct.Text = "Fin de Sincronizaciones :"
        '
        'lblHrsInicioAct
        '
        Me.lblHrsInicioAct.AutoSize = true
        Me.lblHrsInicioAct.Location = New System.Drawing.Point(104, 90)
        Me.lblHrsInicioAct.Name = "lblHrsInicioAct"
        Me.lblHrsInicioAct.Size = New System.Drawing.Size(26, 13)
        Me.lblHrsInicioAct.TabIndex = 4
        Me.lblHrsInicioAct.Text = "Hrs."
        '
        'lblInicioSyncAct
        '
        Me.lblInicioSyncAct.AutoSize = true
        Me.lblInicioSyncAct.Location = New System.Drawing.Point(16, 72)
        Me.lblInicioSyncAct.Name = "lblInicioSyncAct"
        Me.lblInicioSyncAct.Size = New System.Drawing.Size(136, 13)
        Me.lblInicioSyncAct.TabIndex = 2
        Me.lblInicioSyncAct.Text = "Inicio de Sincronizaciones :"
        '
        'lblSyncDiaAct
        '
        Me.lblSyncDiaAct.AutoSize = true
        Me.lblSyncDiaAct.Location = New System.Drawing.Point(8, 24)
        Me.lblSyncDiaAct.Name = "lblSyncDiaAct"
        Me.lblSyncDiaAct.Size = New System.Drawing.Size(123, 13)
        Me.lblSyncDiaAct.TabIndex = 0
        Me.lblSyncDiaAct.Text = "Sincronizaciones al día :"
        '
        'gbValoresModificar
        '
        Me.gbValoresModificar.Controls.Add(Me.cbHoraFin)
        Me.gbValoresModificar.Controls.Add(Me.cbHoraInicio)
        Me.gbValoresModificar.Controls.Add(Me.cbNumIntentos)
        Me.gbValoresModificar.Controls.Add(Me.lblHrsFinMod)
        Me.gbValoresModificar.Controls.Add(Me.lblFinSyncMod)
        Me.gbValoresModificar.Controls.Add(Me.lblHrsInicioMod)
        Me.gbValoresModificar.Controls.Add(Me.lblInicioSyncMod)
        Me.gbValoresModificar.Controls.Add(Me.lblSyncDiaMod)
        Me.gbValoresModificar.Location = New System.Drawing.Point(192, 8)
        Me.gbValoresModificar.Name = "gbValoresModificar"
        Me.gbValoresModificar.Size = New System.Drawing.Size(160, 176)
        Me.gbValoresModificar.TabIndex = 1
        Me.gbValoresModificar.TabStop = false
        Me.gbValoresModificar.Text = "Valores a Modificar :"
        '
        'cbHoraFin
        '
        Me.cbHoraFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHoraFin.Items.AddRange(New Object() {"Seleccionar...", "17:00", "18.00", "19:00"})
        Me.cbHoraFin.Location = New System.Drawing.Point(8, 136)
        Me.cbHoraFin.Name = "cbHoraFin"
        Me.cbHoraFin.Size = New System.Drawing.Size(104, 21)
        Me.cbHoraFin.TabIndex = 6
        '
        'cbHoraInicio
        '
        Me.cbHoraInicio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHoraInicio.Items.AddRange(New Object() {"Seleccionar...", "7:00", "8:00", "9:00"})
        Me.cbHoraInicio.Location = New System.Drawing.Point(8, 88)
        Me.cbHoraInicio.Name = "cbHoraInicio"
        Me.cbHoraInicio.Size = New System.Drawing.Size(104, 21)
        Me.cbHoraInicio.TabIndex = 3
        '
        'cbNumIntentos
        '
        Me.cbNumIntentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNumIntentos.Items.AddRange(New Object() {"Seleccionar...", "3", "4", "5"})
        Me.cbNumIntentos.Location = New System.Drawing.Point(8, 40)
        Me.cbNumIntentos.Name = "cbNumIntentos"
        Me.cbNumIntentos.Size = New System.Drawing.Size(104, 21)
        Me.cbNumIntentos.TabIndex = 1
        '
        'lblHrsFinMod
        '
        Me.lblHrsFinMod.AutoSize = true
        Me.lblHrsFinMod.Location = New System.Drawing.Point(112, 141)
        Me.lblHrsFinMod.Name = "lblHrsFinMod"
        Me.lblHrsFinMod.Size = New System.Drawing.Size(26, 13)
        Me.lblHrsFinMod.TabIndex = 7
        Me.lblHrsFinMod.Text = "Hrs."
        '
        'lblFinSyncMod
        '
        Me.lblFinSyncMod.AutoSize = true
        Me.lblFinSyncMod.Location = New System.Drawing.Point(8, 120)
        Me.lblFinSyncMod.Name = "lblFinSyncMod"
        Me.lblFinSyncMod.Size = New System.Drawing.Size(125, 13)
        Me.lblFinSyncMod.TabIndex = 5
        Me.lblFinSyncMod.Text = "Fin de Sincronizaciones :"
        '
        'lblHrsInicioMod
        '
        Me.lblHrsInicioMod.AutoSize = true
        Me.lblHrsInicioMod.Location = New System.Drawing.Point(112, 96)
        Me.lblHrsInicioMod.Name = "lblHrsInicioMod"
        Me.lblHrsInicioMod.Size = New System.Drawing.Size(26, 13)
        Me.lblHrsInicioMod.TabIndex = 4
        Me.lblHrsInicioMod.Text = "Hrs."
        '
        'lblInicioSyncMod
        '
        Me.lblInicioSyncMod.AutoSize = true
        Me.lblInicioSyncMod.Location = New System.Drawing.Point(8, 72)
        Me.lblInicioSyncMod.Name = "lblInicioSyncMod"
        Me.lblInicioSyncMod.Size = New System.Drawing.Size(136, 13)
        Me.lblInicioSyncMod.TabIndex = 2
        Me.lblInicioSyncMod.Text = "Inicio de Sincronizaciones :"
        '
        'lblSyncDiaMod
        '
        Me.lblSyncDiaMod.AutoSize = true
        Me.lblSyncDiaMod.Location = New System.Drawing.Point(8, 24)
        Me.lblSyncDiaMod.Name = "lblSyncDiaMod"
        Me.lblSyncDiaMod.Size = New System.Drawing.Size(123, 13)
        Me.lblSyncDiaMod.TabIndex = 0
        Me.lblSyncDiaMod.Text = "Sincronizaciones al día :"
        '
        'gbEstatusActual
        '
        Me.gbEstatusActual.Controls.Add(Me.btnDetener)
        Me.gbEstatusActual.Controls.Add(Me.btnPausar)
        Me.gbEstatusActual.Controls.Add(Me.btnIniciar)
        Me.gbEstatusActual.Controls.Add(Me.btnRefresh)
        Me.gbEstatusActual.Controls.Add(Me.txtEstadoServicio)
        Me.gbEstatusActual.Location = New System.Drawing.Point(8, 192)
        Me.gbEstatusActual.Name = "gbEstatusActual"
        Me.gbEstatusActual.Size = New System.Drawing.Size(344, 96)
        Me.gbEstatusActual.TabIndex = 2
        Me.gbEstatusActual.TabStop = false
        Me.gbEstatusActual.Text = "Estatus Actual"
        '
        'btnDetener
        '
        Me.btnDetener.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDetener.Location = New System.Drawing.Point(232, 56)
        Me.btnDetener.Name = "btnDetener"
        Me.btnDetener.Size = New System.Drawing.Size(76, 23)
        Me.btnDetener.TabIndex = 4
        Me.btnDetener.Text = "Detener"
        Me.btnDetener.UseVisualStyleBackColor = true
        '
        'btnPausar
        '
        Me.btnPausar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPausar.Location = New System.Drawing.Point(136, 56)
        Me.btnPausar.Name = "btnPausar"
        Me.btnPausar.Size = New System.Drawing.Size(76, 23)
        Me.btnPausar.TabIndex = 3
        Me.btnPausar.Text = "Pausar"
        Me.btnPausar.UseVisualStyleBackColor = true
        '
        'btnIniciar
        '
        Me.btnIniciar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIniciar.Location = New System.Drawing.Point(24, 56)
        Me.btnIniciar.Name = "btnIniciar"
        Me.btnIniciar.Size = New System.Drawing.Size(96, 24)
        Me.btnIniciar.TabIndex = 2
        Me.btnIniciar.Text = "Iniciar/Reiniciar"
        Me.btnIniciar.UseVisualStyleBackColor = true
        '
        'btnRefresh
        '
        Me.btnRefresh.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"),System.Drawing.Image)
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(136, 24)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(172, 23)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Actualizar Información"
        Me.btnRefresh.UseVisualStyleBackColor = true
        '
        'txtEstadoServicio
        '
        Me.txtEstadoServicio.BackColor = System.Drawing.Color.White
        Me.txtEstadoServicio.Location = New System.Drawing.Point(24, 24)
        Me.txtEstadoServicio.Name = "txtEstadoServicio"
        Me.txtEstadoServicio.ReadOnly = true
        Me.txtEstadoServicio.Size = New System.Drawing.Size(96, 20)
        Me.txtEstadoServicio.TabIndex = 0
        Me.txtEstadoServicio.TabStop = false
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(192, 296)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(76, 23)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = true
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(278, 296)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(76, 23)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "&Salir"
        Me.btnCancelar.UseVisualStyleBackColor = true
        '
        'frmSrvWindows
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(362, 328)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.gbEstatusActual)
        Me.Controls.Add(Me.gbValoresModificar)
        Me.Controls.Add(Me.gbValoresActuales)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmSrvWindows"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración Servicio Windows Sincronización"
        Me.gbValoresActuales.ResumeLayout(false)
        Me.gbValoresActuales.PerformLayout
        Me.gbValoresModificar.ResumeLayout(false)
        Me.gbValoresModificar.PerformLayout
        Me.gbEstatusActual.ResumeLayout(false)
        Me.gbEstatusActual.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents gbValoresActuales As System.Windows.Forms.GroupBox
    Friend WithEvents lblSyncDiaAct As System.Windows.Forms.Label
    Friend WithEvents lblInicioSyncAct As System.Windows.Forms.Label
    Friend WithEvents lblHrsInicioAct As System.Windows.Forms.Label
    Friend WithEvents lblFinSyncAct As System.Windows.Forms.Label
    Friend WithEvents lblHrsFinAct As System.Windows.Forms.Label
    Friend WithEvents txtNumIntOriginal As System.Windows.Forms.TextBox
    Friend WithEvents txtHoraIniOriginal As System.Windows.Forms.TextBox
    Friend WithEvents txtHoraFinOriginal As System.Windows.Forms.TextBox
    Friend WithEvents gbValoresModificar As System.Windows.Forms.GroupBox
    Friend WithEvents lblSyncDiaMod As System.Windows.Forms.Label
    Friend WithEvents lblInicioSyncMod As System.Windows.Forms.Label
    Friend WithEvents lblHrsInicioMod As System.Windows.Forms.Label
    Friend WithEvents lblFinSyncMod As System.Windows.Forms.Label
    Friend WithEvents lblHrsFinMod As System.Windows.Forms.Label
    Friend WithEvents cbNumIntentos As System.Windows.Forms.ComboBox
    Friend WithEvents cbHoraInicio As System.Windows.Forms.ComboBox
    Friend WithEvents cbHoraFin As System.Windows.Forms.ComboBox
    Friend WithEvents gbEstatusActual As System.Windows.Forms.GroupBox
    Friend WithEvents txtEstadoServicio As System.Windows.Forms.TextBox
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnIniciar As System.Windows.Forms.Button
    Friend WithEvents btnPausar As System.Windows.Forms.Button
    Friend WithEvents btnDetener As System.Windows.Forms.Button
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
