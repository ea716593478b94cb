<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReporteFactura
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
        Me.lblPorcentaje = New System.Windows.Forms.Label()
        Me.txtPorcentaje = New System.Windows.Forms.TextBox()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.dgvSalas = New System.Windows.Forms.DataGridView()
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.lblUnidad = New System.Windows.Forms.Label()
        Me.lblPago = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgvSalas, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblPorcentaje
        '
        Me.lblPorcentaje.Location = New System.Drawing.Point(145, 15)
        Me.lblPorcentaje.Name = "lblPorcentaje"
        Me.lblPorcentaje.Size = New System.Drawing.Size(80, 16)
        Me.lblPorcentaje.Text = "% de pago :"
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Location = New System.Drawing.Point(228, 12)
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(50, 20)
        Me.txtPorcentaje.TabIndex = 1
        Me.txtPorcentaje.Text = "100"
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(290, 10)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(75, 23)
        Me.btnGenerar.TabIndex = 2
        Me.btnGenerar.Text = "&Generar"
        '
        'dgvSalas
        '
        Me.dgvSalas.AllowUserToAddRows = False
        Me.dgvSalas.AllowUserToDeleteRows = False
        Me.dgvSalas.Location = New System.Drawing.Point(12, 42)
        Me.dgvSalas.Name = "dgvSalas"
        Me.dgvSalas.ReadOnly = True
        Me.dgvSalas.Size = New System.Drawing.Size(436, 150)
        Me.dgvSalas.TabIndex = 3
        '
        'lblFolio
        '
        Me.lblFolio.Location = New System.Drawing.Point(12, 200)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(436, 16)
        '
        'lblUnidad
        '
        Me.lblUnidad.Location = New System.Drawing.Point(12, 220)
        Me.lblUnidad.Name = "lblUnidad"
        Me.lblUnidad.Size = New System.Drawing.Size(436, 16)
        '
        'lblPago
        '
        Me.lblPago.Location = New System.Drawing.Point(12, 240)
        Me.lblPago.Name = "lblPago"
        Me.lblPago.Size = New System.Drawing.Size(436, 16)
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(373, 264)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "&Salir"
        '
        'frmReporteFactura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 298)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMes, Me.dtpMes, Me.lblPorcentaje, Me.txtPorcentaje, Me.btnGenerar, Me.dgvSalas, Me.lblFolio, Me.lblUnidad, Me.lblPago, Me.btnSalir})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmReporteFactura"
        Me.Text = "PreFactura"
        CType(Me.dgvSalas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents dtpMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPorcentaje As System.Windows.Forms.Label
    Friend WithEvents txtPorcentaje As System.Windows.Forms.TextBox
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents dgvSalas As System.Windows.Forms.DataGridView
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents lblUnidad As System.Windows.Forms.Label
    Friend WithEvents lblPago As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
