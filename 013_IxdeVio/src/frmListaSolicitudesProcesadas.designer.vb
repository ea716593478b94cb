<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaSolicitudesProcesadas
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
        Me.dgvSolicitudes = New System.Windows.Forms.DataGridView()
        Me.LblSolProc = New System.Windows.Forms.Label()
        Me.TxtSolProcesadas = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.dcFolio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.icveEstatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sObservaciones = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSolicitudes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvSolicitudes
        '
        Me.dgvSolicitudes.AllowUserToAddRows = False
        Me.dgvSolicitudes.AllowUserToDeleteRows = False
        Me.dgvSolicitudes.AllowUserToOrderColumns = True
        Me.dgvSolicitudes.AllowUserToResizeRows = False
        Me.dgvSolicitudes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSolicitudes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dcFolio, Me.sCURPNino, Me.icveEstatus, Me.sObservaciones})
        Me.dgvSolicitudes.Location = New System.Drawing.Point(1, 1)
        Me.dgvSolicitudes.Name = "dgvSolicitudes"
        Me.dgvSolicitudes.ReadOnly = True
        Me.dgvSolicitudes.Size = New System.Drawing.Size(724, 240)
        Me.dgvSolicitudes.TabIndex = 2
        '
        'LblSolProc
        '
        Me.LblSolProc.AutoSize = True
        Me.LblSolProc.Location = New System.Drawing.Point(12, 255)
        Me.LblSolProc.Name = "LblSolProc"
        Me.LblSolProc.Size = New System.Drawing.Size(120, 13)
        Me.LblSolProc.TabIndex = 3
        Me.LblSolProc.Text = "Solicitudes Procesadas:"
        '
        'TxtSolProcesadas
        '
        Me.TxtSolProcesadas.Location = New System.Drawing.Point(135, 252)
        Me.TxtSolProcesadas.Name = "TxtSolProcesadas"
        Me.TxtSolProcesadas.Size = New System.Drawing.Size(47, 20)
        Me.TxtSolProcesadas.TabIndex = 4
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(630, 250)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'dcFolio
        '
        Me.dcFolio.DataPropertyName = "dcFolio"
        Me.dcFolio.HeaderText = "Folio de Solicitud"
        Me.dcFolio.Name = "dcFolio"
        Me.dcFolio.ReadOnly = True
        Me.dcFolio.Width = 120
        '
        'sCURPNino
        '
        Me.sCURPNino.DataPropertyName = "sCURPNino"
        Me.sCURPNino.HeaderText = "CURP"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 160
        '
        'icveEstatus
        '
        Me.icveEstatus.DataPropertyName = "icveEstatus"
        Me.icveEstatus.HeaderText = "Estado Solicitud"
        Me.icveEstatus.Name = "icveEstatus"
        Me.icveEstatus.ReadOnly = True
        '
        'sObservaciones
        '
        Me.sObservaciones.DataPropertyName = "sObservaciones"
        Me.sObservaciones.HeaderText = "Motivo"
        Me.sObservaciones.Name = "sObservaciones"
        Me.sObservaciones.ReadOnly = True
        Me.sObservaciones.Width = 300
        '
        'frmListaSolicitudesProcesadas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(726, 294)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.TxtSolProcesadas)
        Me.Controls.Add(Me.LblSolProc)
        Me.Controls.Add(Me.dgvSolicitudes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaSolicitudesProcesadas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detalle de las Solicitudes Procesadas"
        CType(Me.dgvSolicitudes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvSolicitudes As System.Windows.Forms.DataGridView
    Friend WithEvents LblSolProc As System.Windows.Forms.Label
    Friend WithEvents TxtSolProcesadas As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents dcFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents icveEstatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sObservaciones As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
