<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValeStock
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
        Me.lblCantidad = New System.Windows.Forms.Label()
        Me.txtCantidad = New System.Windows.Forms.TextBox()
        Me.lblJustificacion = New System.Windows.Forms.Label()
        Me.txtJustificacion = New System.Windows.Forms.TextBox()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.dgvVale = New System.Windows.Forms.DataGridView()
        CType(Me.dgvVale, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblCantidad
        '
        Me.lblCantidad.Location = New System.Drawing.Point(12, 75)
        Me.lblCantidad.Name = "lblCantidad"
        Me.lblCantidad.Size = New System.Drawing.Size(100, 16)
        Me.lblCantidad.Text = "Cantidad :"
        '
        'txtCantidad
        '
        Me.txtCantidad.Location = New System.Drawing.Point(118, 72)
        Me.txtCantidad.Name = "txtCantidad"
        Me.txtCantidad.Size = New System.Drawing.Size(70, 20)
        Me.txtCantidad.TabIndex = 2
        '
        'lblJustificacion
        '
        Me.lblJustificacion.Location = New System.Drawing.Point(12, 105)
        Me.lblJustificacion.Name = "lblJustificacion"
        Me.lblJustificacion.Size = New System.Drawing.Size(100, 16)
        Me.lblJustificacion.Text = "Justificación :"
        '
        'txtJustificacion
        '
        Me.txtJustificacion.Location = New System.Drawing.Point(118, 102)
        Me.txtJustificacion.MaxLength = 250
        Me.txtJustificacion.Name = "txtJustificacion"
        Me.txtJustificacion.Size = New System.Drawing.Size(420, 20)
        Me.txtJustificacion.TabIndex = 3
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(382, 130)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(75, 23)
        Me.btnGenerar.TabIndex = 4
        Me.btnGenerar.Text = "&Generar"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(463, 130)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 5
        Me.btnSalir.Text = "&Salir"
        '
        'dgvVale
        '
        Me.dgvVale.AllowUserToAddRows = False
        Me.dgvVale.AllowUserToDeleteRows = False
        Me.dgvVale.Location = New System.Drawing.Point(12, 162)
        Me.dgvVale.Name = "dgvVale"
        Me.dgvVale.ReadOnly = True
        Me.dgvVale.Size = New System.Drawing.Size(526, 150)
        Me.dgvVale.TabIndex = 6
        '
        'frmValeStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 324)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTipoStock, Me.cmbTipoStock, Me.lblIngrediente, Me.cmbIngrediente, Me.lblCantidad, Me.txtCantidad, Me.lblJustificacion, Me.txtJustificacion, Me.btnGenerar, Me.btnSalir, Me.dgvVale})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmValeStock"
        Me.Text = "Vale de Almacén"
        CType(Me.dgvVale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTipoStock As System.Windows.Forms.Label
    Friend WithEvents cmbTipoStock As System.Windows.Forms.ComboBox
    Friend WithEvents lblIngrediente As System.Windows.Forms.Label
    Friend WithEvents cmbIngrediente As System.Windows.Forms.ComboBox
    Friend WithEvents lblCantidad As System.Windows.Forms.Label
    Friend WithEvents txtCantidad As System.Windows.Forms.TextBox
    Friend WithEvents lblJustificacion As System.Windows.Forms.Label
    Friend WithEvents txtJustificacion As System.Windows.Forms.TextBox
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents dgvVale As System.Windows.Forms.DataGridView
End Class
