<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarmaSolicitudesTramite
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
        Me.btnVistaPrevia = New System.Windows.Forms.Button
        Me.dgvLista = New System.Windows.Forms.DataGridView
        Me.colFolioInternet = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFolioSmartClient = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNombreAsegurado = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNombreMenor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSalaIngresoAcuerdoEdad = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFechaCambioEstatusTrámite = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFechaVencimiento = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTelefonoAsegurado = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCorreoElectronicoAsegurado = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVistaPrevia.Enabled = False
        Me.btnVistaPrevia.Location = New System.Drawing.Point(600, 252)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(88, 24)
        Me.btnVistaPrevia.TabIndex = 3
        Me.btnVistaPrevia.Text = "&Vista previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'dgvLista
        '
        Me.dgvLista.AllowUserToAddRows = False
        Me.dgvLista.AllowUserToDeleteRows = False
        Me.dgvLista.AllowUserToOrderColumns = True
        Me.dgvLista.AllowUserToResizeRows = False
        Me.dgvLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLista.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFolioInternet, Me.colFolioSmartClient, Me.colNombreAsegurado, Me.colNombreMenor, Me.colSalaIngresoAcuerdoEdad, Me.colFechaCambioEstatusTrámite, Me.colFechaVencimiento, Me.colTelefonoAsegurado, Me.colCorreoElectronicoAsegurado})
        Me.dgvLista.Location = New System.Drawing.Point(3, 0)
        Me.dgvLista.Name = "dgvLista"
        Me.dgvLista.ReadOnly = True
        Me.dgvLista.Size = New System.Drawing.Size(702, 250)
        Me.dgvLista.TabIndex = 0
        '
        'colFolioInternet
        '
        Me.colFolioInternet.HeaderText = "Folio de Internet"
        Me.colFolioInternet.Name = "colFolioInternet"
        Me.colFolioInternet.ReadOnly = True
        '
        'colFolioSmartClient
        '
        Me.colFolioSmartClient.HeaderText = "Folio de BELDETOR SmartClient"
        Me.colFolioSmartClient.Name = "colFolioSmartClient"
        Me.colFolioSmartClient.ReadOnly = True
        '
        'colNombreAsegurado
        '
        Me.colNombreAsegurado.HeaderText = "Nombre del Tutor"
        Me.colNombreAsegurado.Name = "colNombreAsegurado"
        Me.colNombreAsegurado.ReadOnly = True
        Me.colNombreAsegurado.Width = 200
        '
        'colNombreMenor
        '
        Me.colNombreMenor.HeaderText = "Nombre del Menor"
        Me.colNombreMenor.Name = "colNombreMenor"
        Me.colNombreMenor.ReadOnly = True
        Me.colNombreMenor.Width = 200
        '
        'colSalaIngresoAcuerdoEdad
        '
        Me.colSalaIngresoAcuerdoEdad.HeaderText = "Sala de ingreso de acuerdo a su edad"
        Me.colSalaIngresoAcuerdoEdad.Name = "colSalaIngresoAcuerdoEdad"
        Me.colSalaIngresoAcuerdoEdad.ReadOnly = True
        '
        'colFechaCambioEstatusTrámite
        '
        Me.colFechaCambioEstatusTrámite.HeaderText = "Fecha cambio Estatus a Trámite"
        Me.colFechaCambioEstatusTrámite.Name = "colFechaCambioEstatusTrámite"
        Me.colFechaCambioEstatusTrámite.ReadOnly = True
        '
        'colFechaVencimiento
        '
        Me.colFechaVencimiento.HeaderText = "Fecha  de Vencimiento"
        Me.colFechaVencimiento.Name = "colFechaVencimiento"
        Me.colFechaVencimiento.ReadOnly = True
        '
        'colTelefonoAsegurado
        '
        Me.colTelefonoAsegurado.HeaderText = "Teléfono del tutor"
        Me.colTelefonoAsegurado.Name = "colTelefonoAsegurado"
        Me.colTelefonoAsegurado.ReadOnly = True
        '
        'colCorreoElectronicoAsegurado
        '
        Me.colCorreoElectronicoAsegurado.HeaderText = "Correo electrónico del tutor"
        Me.colCorreoElectronicoAsegurado.Name = "colCorreoElectronicoAsegurado"
        Me.colCorreoElectronicoAsegurado.ReadOnly = True
        '
        'frmAlarmaSolicitudesTramite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(704, 278)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.Controls.Add(Me.dgvLista)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlarmaSolicitudesTramite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solicitudes en Trámite"
        CType(Me.dgvLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents dgvLista As System.Windows.Forms.DataGridView
    Friend WithEvents colFolioInternet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFolioSmartClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNombreAsegurado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNombreMenor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSalaIngresoAcuerdoEdad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFechaCambioEstatusTrámite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFechaVencimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTelefonoAsegurado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCorreoElectronicoAsegurado As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
