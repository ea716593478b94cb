<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportConcentadoCenso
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
        Me.lblPeriodo = New System.Windows.Forms.Label()
        Me.dtpFechaInicio = New System.Windows.Forms.DateTimePicker()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.btnConcentrado = New System.Windows.Forms.Button()
        Me.dgvConcentrados = New System.Windows.Forms.DataGridView()
        Me.btnCenso = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgvConcentrados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPeriodo
        '
        Me.lblPeriodo.Location = New System.Drawing.Point(12, 15)
        Me.lblPeriodo.Name = "lblPeriodo"
        Me.lblPeriodo.Size = New System.Drawing.Size(120, 16)
        Me.lblPeriodo.Text = "Periodo de conteos :"
        '
        'dtpFechaInicio
        '
        Me.dtpFechaInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaInicio.Location = New System.Drawing.Point(135, 12)
        Me.dtpFechaInicio.Name = "dtpFechaInicio"
        Me.dtpFechaInicio.Size = New System.Drawing.Size(100, 20)
        Me.dtpFechaInicio.TabIndex = 0
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFin.Location = New System.Drawing.Point(245, 12)
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Size = New System.Drawing.Size(100, 20)
        Me.dtpFechaFin.TabIndex = 1
        '
        'btnConcentrado
        '
        Me.btnConcentrado.Location = New System.Drawing.Point(355, 10)
        Me.btnConcentrado.Name = "btnConcentrado"
        Me.btnConcentrado.Size = New System.Drawing.Size(100, 23)
        Me.btnConcentrado.TabIndex = 2
        Me.btnConcentrado.Text = "Concentrado"
        '
        'dgvConcentrados
        '
        Me.dgvConcentrados.AllowUserToAddRows = False
        Me.dgvConcentrados.AllowUserToDeleteRows = False
        Me.dgvConcentrados.Location = New System.Drawing.Point(12, 42)
        Me.dgvConcentrados.MultiSelect = False
        Me.dgvConcentrados.Name = "dgvConcentrados"
        Me.dgvConcentrados.ReadOnly = True
        Me.dgvConcentrados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvConcentrados.Size = New System.Drawing.Size(443, 180)
        Me.dgvConcentrados.TabIndex = 3
        '
        'btnCenso
        '
        Me.btnCenso.Location = New System.Drawing.Point(274, 230)
        Me.btnCenso.Name = "btnCenso"
        Me.btnCenso.Size = New System.Drawing.Size(100, 23)
        Me.btnCenso.TabIndex = 4
        Me.btnCenso.Text = "Censo"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(380, 230)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 5
        Me.btnSalir.Text = "&Salir"
        '
        'frmReportConcentadoCenso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 264)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPeriodo, Me.dtpFechaInicio, Me.dtpFechaFin, Me.btnConcentrado, Me.dgvConcentrados, Me.btnCenso, Me.btnSalir})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmReportConcentadoCenso"
        Me.Text = "Reporte de Concentrado y Censo"
        CType(Me.dgvConcentrados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPeriodo As System.Windows.Forms.Label
    Friend WithEvents dtpFechaInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnConcentrado As System.Windows.Forms.Button
    Friend WithEvents dgvConcentrados As System.Windows.Forms.DataGridView
    Friend WithEvents btnCenso As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
