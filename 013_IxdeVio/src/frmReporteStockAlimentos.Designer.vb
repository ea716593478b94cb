<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReporteStockAlimentos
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
        Me.rdbStock = New System.Windows.Forms.RadioButton()
        Me.rdbAlarma = New System.Windows.Forms.RadioButton()
        Me.chkStock1 = New System.Windows.Forms.CheckBox()
        Me.chkStock2 = New System.Windows.Forms.CheckBox()
        Me.chkStock3 = New System.Windows.Forms.CheckBox()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'rdbStock
        '
        Me.rdbStock.Checked = True
        Me.rdbStock.Location = New System.Drawing.Point(12, 12)
        Me.rdbStock.Name = "rdbStock"
        Me.rdbStock.Size = New System.Drawing.Size(150, 20)
        Me.rdbStock.TabIndex = 0
        Me.rdbStock.TabStop = True
        Me.rdbStock.Text = "Stock seleccionado"
        '
        'rdbAlarma
        '
        Me.rdbAlarma.Location = New System.Drawing.Point(170, 12)
        Me.rdbAlarma.Name = "rdbAlarma"
        Me.rdbAlarma.Size = New System.Drawing.Size(150, 20)
        Me.rdbAlarma.TabIndex = 1
        Me.rdbAlarma.Text = "Alarma de stock"
        '
        'chkStock1
        '
        Me.chkStock1.Location = New System.Drawing.Point(30, 40)
        Me.chkStock1.Name = "chkStock1"
        Me.chkStock1.Size = New System.Drawing.Size(80, 20)
        Me.chkStock1.TabIndex = 2
        Me.chkStock1.Text = "Stock 1"
        '
        'chkStock2
        '
        Me.chkStock2.Location = New System.Drawing.Point(30, 62)
        Me.chkStock2.Name = "chkStock2"
        Me.chkStock2.Size = New System.Drawing.Size(80, 20)
        Me.chkStock2.TabIndex = 3
        Me.chkStock2.Text = "Stock 2"
        '
        'chkStock3
        '
        Me.chkStock3.Location = New System.Drawing.Point(30, 84)
        Me.chkStock3.Name = "chkStock3"
        Me.chkStock3.Size = New System.Drawing.Size(80, 20)
        Me.chkStock3.TabIndex = 4
        Me.chkStock3.Text = "Stock 3"
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(164, 115)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(75, 23)
        Me.btnGenerar.TabIndex = 5
        Me.btnGenerar.Text = "&Generar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(245, 115)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 6
        Me.btnSalir.Text = "&Salir"
        '
        'frmReporteStockAlimentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 150)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbStock, Me.rdbAlarma, Me.chkStock1, Me.chkStock2, Me.chkStock3, Me.btnGenerar, Me.btnSalir})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmReporteStockAlimentos"
        Me.Text = "Reporte de Stock de Alimentos"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdbStock As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAlarma As System.Windows.Forms.RadioButton
    Friend WithEvents chkStock1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkStock2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkStock3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
