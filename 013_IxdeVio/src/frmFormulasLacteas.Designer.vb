<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormulasLacteas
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
        Me.tcFormulas = New System.Windows.Forms.TabControl()
        Me.tpFormulas = New System.Windows.Forms.TabPage()
        Me.tpHidratacion = New System.Windows.Forms.TabPage()
        Me.tpLecheMaterna = New System.Windows.Forms.TabPage()
        Me.cmbTipoFormula = New System.Windows.Forms.ComboBox()
        Me.btnCalcularFormula = New System.Windows.Forms.Button()
        Me.dgvFormulas = New System.Windows.Forms.DataGridView()
        Me.btnCalcularHidratacion = New System.Windows.Forms.Button()
        Me.dgvHidratacion = New System.Windows.Forms.DataGridView()
        Me.lblCurp = New System.Windows.Forms.Label()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.btnBuscarNino = New System.Windows.Forms.Button()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.dgvLecheMaterna = New System.Windows.Forms.DataGridView()
        Me.btnSalir = New System.Windows.Forms.Button()
        CType(Me.dgvFormulas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvHidratacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLecheMaterna, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcFormulas.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcFormulas
        '
        Me.tcFormulas.Controls.Add(Me.tpFormulas)
        Me.tcFormulas.Controls.Add(Me.tpHidratacion)
        Me.tcFormulas.Controls.Add(Me.tpLecheMaterna)
        Me.tcFormulas.Location = New System.Drawing.Point(8, 8)
        Me.tcFormulas.Name = "tcFormulas"
        Me.tcFormulas.SelectedIndex = 0
        Me.tcFormulas.Size = New System.Drawing.Size(620, 330)
        Me.tcFormulas.TabIndex = 0
        '
        'tpFormulas
        '
        Me.tpFormulas.Controls.Add(Me.cmbTipoFormula)
        Me.tpFormulas.Controls.Add(Me.btnCalcularFormula)
        Me.tpFormulas.Controls.Add(Me.dgvFormulas)
        Me.tpFormulas.Name = "tpFormulas"
        Me.tpFormulas.Text = "Fórmulas"
        '
        'cmbTipoFormula
        '
        Me.cmbTipoFormula.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoFormula.Items.AddRange(New Object() {"Fórmula Modificada", "Fórmula de Proteínas", "Fórmula de Seguimiento"})
        Me.cmbTipoFormula.Location = New System.Drawing.Point(8, 8)
        Me.cmbTipoFormula.Name = "cmbTipoFormula"
        Me.cmbTipoFormula.Size = New System.Drawing.Size(220, 21)
        Me.cmbTipoFormula.TabIndex = 0
        '
        'btnCalcularFormula
        '
        Me.btnCalcularFormula.Location = New System.Drawing.Point(236, 7)
        Me.btnCalcularFormula.Name = "btnCalcularFormula"
        Me.btnCalcularFormula.Size = New System.Drawing.Size(90, 23)
        Me.btnCalcularFormula.TabIndex = 1
        Me.btnCalcularFormula.Text = "Calcular"
        '
        'dgvFormulas
        '
        Me.dgvFormulas.AllowUserToAddRows = False
        Me.dgvFormulas.AllowUserToDeleteRows = False
        Me.dgvFormulas.Location = New System.Drawing.Point(8, 38)
        Me.dgvFormulas.Name = "dgvFormulas"
        Me.dgvFormulas.ReadOnly = True
        Me.dgvFormulas.Size = New System.Drawing.Size(595, 255)
        Me.dgvFormulas.TabIndex = 2
        '
        'tpHidratacion
        '
        Me.tpHidratacion.Controls.Add(Me.btnCalcularHidratacion)
        Me.tpHidratacion.Controls.Add(Me.dgvHidratacion)
        Me.tpHidratacion.Name = "tpHidratacion"
        Me.tpHidratacion.Text = "Hidratación"
        '
        'btnCalcularHidratacion
        '
        Me.btnCalcularHidratacion.Location = New System.Drawing.Point(8, 7)
        Me.btnCalcularHidratacion.Name = "btnCalcularHidratacion"
        Me.btnCalcularHidratacion.Size = New System.Drawing.Size(90, 23)
        Me.btnCalcularHidratacion.TabIndex = 0
        Me.btnCalcularHidratacion.Text = "Calcular"
        '
        'dgvHidratacion
        '
        Me.dgvHidratacion.AllowUserToAddRows = False
        Me.dgvHidratacion.AllowUserToDeleteRows = False
        Me.dgvHidratacion.Location = New System.Drawing.Point(8, 38)
        Me.dgvHidratacion.Name = "dgvHidratacion"
        Me.dgvHidratacion.ReadOnly = True
        Me.dgvHidratacion.Size = New System.Drawing.Size(595, 255)
        Me.dgvHidratacion.TabIndex = 1
        '
        'tpLecheMaterna
        '
        Me.tpLecheMaterna.Controls.Add(Me.lblCurp)
        Me.tpLecheMaterna.Controls.Add(Me.txtCurp)
        Me.tpLecheMaterna.Controls.Add(Me.txtNombre)
        Me.tpLecheMaterna.Controls.Add(Me.btnBuscarNino)
        Me.tpLecheMaterna.Controls.Add(Me.btnAgregar)
        Me.tpLecheMaterna.Controls.Add(Me.btnEliminar)
        Me.tpLecheMaterna.Controls.Add(Me.dgvLecheMaterna)
        Me.tpLecheMaterna.Name = "tpLecheMaterna"
        Me.tpLecheMaterna.Text = "Leche Materna"
        '
        'lblCurp
        '
        Me.lblCurp.Location = New System.Drawing.Point(8, 11)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(45, 16)
        Me.lblCurp.Text = "CURP :"
        '
        'txtCurp
        '
        Me.txtCurp.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCurp.Location = New System.Drawing.Point(55, 8)
        Me.txtCurp.MaxLength = 18
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Size = New System.Drawing.Size(150, 20)
        Me.txtCurp.TabIndex = 0
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(210, 8)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(200, 20)
        Me.txtNombre.TabIndex = 1
        '
        'btnBuscarNino
        '
        Me.btnBuscarNino.Location = New System.Drawing.Point(415, 7)
        Me.btnBuscarNino.Name = "btnBuscarNino"
        Me.btnBuscarNino.Size = New System.Drawing.Size(60, 23)
        Me.btnBuscarNino.TabIndex = 2
        Me.btnBuscarNino.Text = "Buscar"
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(480, 7)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(60, 23)
        Me.btnAgregar.TabIndex = 3
        Me.btnAgregar.Text = "Agregar"
        '
        'btnEliminar
        '
        Me.btnEliminar.Location = New System.Drawing.Point(543, 7)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(60, 23)
        Me.btnEliminar.TabIndex = 4
        Me.btnEliminar.Text = "Eliminar"
        '
        'dgvLecheMaterna
        '
        Me.dgvLecheMaterna.AllowUserToAddRows = False
        Me.dgvLecheMaterna.AllowUserToDeleteRows = False
        Me.dgvLecheMaterna.Location = New System.Drawing.Point(8, 38)
        Me.dgvLecheMaterna.MultiSelect = False
        Me.dgvLecheMaterna.Name = "dgvLecheMaterna"
        Me.dgvLecheMaterna.ReadOnly = True
        Me.dgvLecheMaterna.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLecheMaterna.Size = New System.Drawing.Size(595, 255)
        Me.dgvLecheMaterna.TabIndex = 5
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(553, 344)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 1
        Me.btnSalir.Text = "&Salir"
        '
        'frmFormulasLacteas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(636, 376)
        Me.Controls.Add(Me.tcFormulas)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmFormulasLacteas"
        Me.Text = "Cálculo de Fórmulas Lácteas"
        CType(Me.dgvFormulas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvHidratacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLecheMaterna, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcFormulas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcFormulas As System.Windows.Forms.TabControl
    Friend WithEvents tpFormulas As System.Windows.Forms.TabPage
    Friend WithEvents tpHidratacion As System.Windows.Forms.TabPage
    Friend WithEvents tpLecheMaterna As System.Windows.Forms.TabPage
    Friend WithEvents cmbTipoFormula As System.Windows.Forms.ComboBox
    Friend WithEvents btnCalcularFormula As System.Windows.Forms.Button
    Friend WithEvents dgvFormulas As System.Windows.Forms.DataGridView
    Friend WithEvents btnCalcularHidratacion As System.Windows.Forms.Button
    Friend WithEvents dgvHidratacion As System.Windows.Forms.DataGridView
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarNino As System.Windows.Forms.Button
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents dgvLecheMaterna As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
