<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReporteConcentradoMensual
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMes = New System.Windows.Forms.Label()
        Me.dtpMes = New System.Windows.Forms.DateTimePicker()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.dgvConcentrados = New System.Windows.Forms.DataGridView()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgvConcentrados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMes
        '
        Me.lblMes.Location = New System.Drawing.Point(12, 15)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(40, 16)
        Me.lblMes.Text = "Mes :"
        '
        'dtpMes
        '
        Me.dtpMes.CustomFormat = "MM/yyyy"
        Me.dtpMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpMes.Location = New System.Drawing.Point(55, 12)
        Me.dtpMes.Name = "dtpMes"
        Me.dtpMes.Size = New System.Drawing.Size(80, 20)
        Me.dtpMes.TabIndex = 0
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(145, 10)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(75, 23)
        Me.btnGenerar.TabIndex = 1
        Me.btnGenerar.Text = "&Generar"
        '
        'dgvConcentrados
        '
        Me.dgvConcentrados.AllowUserToAddRows = False
        Me.dgvConcentrados.AllowUserToDeleteRows = False
        Me.dgvConcentrados.Location = New System.Drawing.Point(12, 42)
        Me.dgvConcentrados.Name = "dgvConcentrados"
        Me.dgvConcentrados.ReadOnly = True
        Me.dgvConcentrados.Size = New System.Drawing.Size(400, 180)
        Me.dgvConcentrados.TabIndex = 2
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(337, 230)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        '
        'frmReporteConcentradoMensual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 264)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMes, Me.dtpMes, Me.btnGenerar, Me.dgvConcentrados, Me.btnSalir})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmReporteConcentradoMensual"
        Me.Text = "Reporte de Concentrado Mensual"
        CType(Me.dgvConcentrados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents dtpMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents dgvConcentrados As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
