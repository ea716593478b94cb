<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIngresaStock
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
        Me.lblTipoStock = New System.Windows.Forms.Label()
        Me.cmbTipoStock = New System.Windows.Forms.ComboBox()
        Me.lblIngrediente = New System.Windows.Forms.Label()
        Me.cmbIngrediente = New System.Windows.Forms.ComboBox()
        Me.lblEtiquetaExistencia = New System.Windows.Forms.Label()
        Me.lblExistencia = New System.Windows.Forms.Label()
        Me.lblPresentacion = New System.Windows.Forms.Label()
        Me.txtPresentacion = New System.Windows.Forms.TextBox()
        Me.txtUnidad = New System.Windows.Forms.TextBox()
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.btnGuardar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTipoStock
        '
        Me.lblTipoStock.Location = New System.Drawing.Point(12, 15)
        Me.lblTipoStock.Name = "lblTipoStock"
        Me.lblTipoStock.Size = New System.Drawing.Size(100, 16)
        Me.lblTipoStock.Text = "Stock :"
        '
        'cmbTipoStock
        '
        Me.cmbTipoStock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoStock.Items.AddRange(New Object() {"Stock 1", "Stock 2", "Stock 3"})
        Me.cmbTipoStock.Location = New System.Drawing.Point(118, 12)
        Me.cmbTipoStock.Name = "cmbTipoStock"
        Me.cmbTipoStock.Size = New System.Drawing.Size(120, 21)
        Me.cmbTipoStock.TabIndex = 0
        '
        'lblIngrediente
        '
        Me.lblIngrediente.Location = New System.Drawing.Point(12, 45)
        Me.lblIngrediente.Name = "lblIngrediente"
        Me.lblIngrediente.Size = New System.Drawing.Size(100, 16)
        Me.lblIngrediente.Text = "Ingrediente :"
        '
        'cmbIngrediente
        '
        Me.cmbIngrediente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIngrediente.Location = New System.Drawing.Point(118, 42)
        Me.cmbIngrediente.Name = "cmbIngrediente"
        Me.cmbIngrediente.Size = New System.Drawing.Size(260, 21)
        Me.cmbIngrediente.TabIndex = 1
        '
        'lblEtiquetaExistencia
        '
        Me.lblEtiquetaExistencia.Location = New System.Drawing.Point(12, 75)
        Me.lblEtiquetaExistencia.Name = "lblEtiquetaExistencia"
        Me.lblEtiquetaExistencia.Size = New System.Drawing.Size(100, 16)
        Me.lblEtiquetaExistencia.Text = "Existencia :"
        '
        'lblExistencia
        '
        Me.lblExistencia.Location = New System.Drawing.Point(118, 75)
        Me.lblExistencia.Name = "lblExistencia"
        Me.lblExistencia.Size = New System.Drawing.Size(260, 16)
        '
        'lblPresentacion
        '
        Me.lblPresentacion.Location = New System.Drawing.Point(12, 105)
        Me.lblPresentacion.Name = "lblPresentacion"
        Me.lblPresentacion.Size = New System.Drawing.Size(100, 16)
        Me.lblPresentacion.Text = "Presentación :"
        '
        'txtPresentacion
        '
        Me.txtPresentacion.Location = New System.Drawing.Point(118, 102)
        Me.txtPresentacion.Name = "txtPresentacion"
        Me.txtPresentacion.Size = New System.Drawing.Size(70, 20)
        Me.txtPresentacion.TabIndex = 2
        '
        'txtUnidad
        '
        Me.txtUnidad.Location = New System.Drawing.Point(194, 102)
        Me.txtUnidad.Name = "txtUnidad"
        Me.txtUnidad.Size = New System.Drawing.Size(60, 20)
        Me.txtUnidad.TabIndex = 3
        '
        'lblCantidad
        '
        Me.lblCantidad.Location = New System.Drawing.Point(12, 135)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(100, 16)
        Me.lblCantidad.Text = "Cantidad :"
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(118, 132)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(70, 20)
        Me.txtCantidad.TabIndex = 4
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(222, 170)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 5
        Me.btnGuardar.Text = "&Guardar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(303, 170)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 6
        Me.btnSalir.Text = "&Salir"
        '
        'frmIngresaStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 206)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTipoStock, Me.cmbTipoStock, Me.lblIngrediente, Me.cmbIngrediente, Me.lblEtiquetaExistencia, Me.lblExistencia, Me.lblPresentacion, Me.txtPresentacion, Me.txtUnidad, Me.lblCantidad, Me.txtCantidad, Me.btnGuardar, Me.btnSalir})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmIngresaStock"
        Me.Text = "Ingreso de Stock"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTipoStock As System.Windows.Forms.Label
    Friend WithEvents cmbTipoStock As System.Windows.Forms.ComboBox
    Friend WithEvents lblIngrediente As System.Windows.Forms.Label
    Friend WithEvents cmbIngrediente As System.Windows.Forms.ComboBox
    Friend WithEvents lblEtiquetaExistencia As System.Windows.Forms.Label
    Friend WithEvents lblExistencia As System.Windows.Forms.Label
    Friend WithEvents lblPresentacion As System.Windows.Forms.Label
    Friend WithEvents txtPresentacion As System.Windows.Forms.TextBox
    Friend WithEvents txtUnidad As System.Windows.Forms.TextBox
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
