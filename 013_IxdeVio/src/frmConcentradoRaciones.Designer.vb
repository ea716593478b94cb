<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConcentradoRaciones
    Inherits IxdeVio.AbstractForm

    Public Sub New()
        InitializeComponent()
    End Sub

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
        Me.dgFechasConcentrado = New System.Windows.Forms.DataGridView()
        Me.lblPeriodo = New System.Windows.Forms.Label()
        Me.dtpFechaInicio = New System.Windows.Forms.DateTimePicker()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.btnCalcularCenso = New System.Windows.Forms.Button()
        Me.btnVisualizarCenso = New System.Windows.Forms.Button()
        Me.btnGenerarPlaneacionAtomatica = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgFechasConcentrado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgFechasConcentrado
        '
        Me.dgFechasConcentrado.AllowUserToAddRows = False
        Me.dgFechasConcentrado.AllowUserToDeleteRows = False
        Me.dgFechasConcentrado.Location = New System.Drawing.Point(12, 12)
        Me.dgFechasConcentrado.Name = "dgFechasConcentrado"
        Me.dgFechasConcentrado.ReadOnly = True
        Me.dgFechasConcentrado.RowHeadersVisible = False
        Me.dgFechasConcentrado.Size = New System.Drawing.Size(700, 250)
        Me.dgFechasConcentrado.TabIndex = 0
        '
        'lblPeriodo
        '
        Me.lblPeriodo.Location = New System.Drawing.Point(12, 275)
        Me.lblPeriodo.Name = "lblPeriodo"
        Me.lblPeriodo.Size = New System.Drawing.Size(140, 16)
        Me.lblPeriodo.Text = "Periodo de conteos :"
        '
        'dtpFechaInicio
        '
        Me.dtpFechaInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaInicio.Location = New System.Drawing.Point(155, 272)
        Me.dtpFechaInicio.Name = "dtpFechaInicio"
        Me.dtpFechaInicio.Size = New System.Drawing.Size(100, 20)
        Me.dtpFechaInicio.TabIndex = 1
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFin.Location = New System.Drawing.Point(265, 272)
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Size = New System.Drawing.Size(100, 20)
        Me.dtpFechaFin.TabIndex = 2
        '
        'btnCalcularCenso
        '
        Me.btnCalcularCenso.Location = New System.Drawing.Point(12, 305)
        Me.btnCalcularCenso.Name = "btnCalcularCenso"
        Me.btnCalcularCenso.Size = New System.Drawing.Size(160, 25)
        Me.btnCalcularCenso.TabIndex = 3
        Me.btnCalcularCenso.Text = "Calcular Censo"
        '
        'btnVisualizarCenso
        '
        Me.btnVisualizarCenso.Location = New System.Drawing.Point(178, 305)
        Me.btnVisualizarCenso.Name = "btnVisualizarCenso"
        Me.btnVisualizarCenso.Size = New System.Drawing.Size(160, 25)
        Me.btnVisualizarCenso.TabIndex = 4
        Me.btnVisualizarCenso.Text = "Visualizar Censo"
        '
        'btnGenerarPlaneacionAtomatica
        '
        Me.btnGenerarPlaneacionAtomatica.Location = New System.Drawing.Point(344, 305)
        Me.btnGenerarPlaneacionAtomatica.Name = "btnGenerarPlaneacionAtomatica"
        Me.btnGenerarPlaneacionAtomatica.Size = New System.Drawing.Size(200, 25)
        Me.btnGenerarPlaneacionAtomatica.TabIndex = 5
        Me.btnGenerarPlaneacionAtomatica.Text = "Generar Planeación Automática"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(637, 305)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 25)
        Me.btnSalir.TabIndex = 6
        Me.btnSalir.Text = "&Salir"
        '
        'frmConcentradoRaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 342)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgFechasConcentrado, Me.lblPeriodo, Me.dtpFechaInicio, Me.dtpFechaFin, Me.btnCalcularCenso, Me.btnVisualizarCenso, Me.btnGenerarPlaneacionAtomatica, Me.btnSalir})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmConcentradoRaciones"
        Me.Text = "Concentrado de Raciones Servidas"
        CType(Me.dgFechasConcentrado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPeriodo As System.Windows.Forms.Label
    Friend WithEvents dtpFechaInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnCalcularCenso As System.Windows.Forms.Button
    Friend WithEvents btnVisualizarCenso As System.Windows.Forms.Button
    Friend WithEvents btnGenerarPlaneacionAtomatica As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
