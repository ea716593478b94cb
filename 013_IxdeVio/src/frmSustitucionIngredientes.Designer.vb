<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSustitucionIngredientes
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
        Me.lblMinuta = New System.Windows.Forms.Label()
        Me.cmbMinuta = New System.Windows.Forms.ComboBox()
        Me.lblRegimen = New System.Windows.Forms.Label()
        Me.cmbRegimen = New System.Windows.Forms.ComboBox()
        Me.lblHorario = New System.Windows.Forms.Label()
        Me.cmbHorario = New System.Windows.Forms.ComboBox()
        Me.lblPlatillo = New System.Windows.Forms.Label()
        Me.cmbPlatillo = New System.Windows.Forms.ComboBox()
        Me.dgvIngredientes = New System.Windows.Forms.DataGridView()
        Me.lblSustituto = New System.Windows.Forms.Label()
        Me.cmbSustituto = New System.Windows.Forms.ComboBox()
        Me.rdbSoloPlatillo = New System.Windows.Forms.RadioButton()
        Me.rdbTodoRegimen = New System.Windows.Forms.RadioButton()
        Me.btnSustituir = New System.Windows.Forms.Button()
        CType(Me.dgvIngredientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMinuta
        '
        Me.lblMinuta.Location = New System.Drawing.Point(8, 12)
        Me.lblMinuta.Name = "lblMinuta"
        Me.lblMinuta.Size = New System.Drawing.Size(110, 16)
        Me.lblMinuta.Text = "Minuta :"
        '
        'cmbMinuta
        '
        Me.cmbMinuta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMinuta.Location = New System.Drawing.Point(120, 9)
        Me.cmbMinuta.Name = "cmbMinuta"
        Me.cmbMinuta.Size = New System.Drawing.Size(250, 21)
        Me.cmbMinuta.TabIndex = 0
        '
        'lblRegimen
        '
        Me.lblRegimen.Location = New System.Drawing.Point(8, 40)
        Me.lblRegimen.Name = "lblRegimen"
        Me.lblRegimen.Size = New System.Drawing.Size(110, 16)
        Me.lblRegimen.Text = "Régimen :"
        '
        'cmbRegimen
        '
        Me.cmbRegimen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegimen.Location = New System.Drawing.Point(120, 37)
        Me.cmbRegimen.Name = "cmbRegimen"
        Me.cmbRegimen.Size = New System.Drawing.Size(250, 21)
        Me.cmbRegimen.TabIndex = 1
        '
        'lblHorario
        '
        Me.lblHorario.Location = New System.Drawing.Point(8, 68)
        Me.lblHorario.Name = "lblHorario"
        Me.lblHorario.Size = New System.Drawing.Size(110, 16)
        Me.lblHorario.Text = "Tiempo :"
        '
        'cmbHorario
        '
        Me.cmbHorario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHorario.Location = New System.Drawing.Point(120, 65)
        Me.cmbHorario.Name = "cmbHorario"
        Me.cmbHorario.Size = New System.Drawing.Size(250, 21)
        Me.cmbHorario.TabIndex = 2
        '
        'lblPlatillo
        '
        Me.lblPlatillo.Location = New System.Drawing.Point(8, 96)
        Me.lblPlatillo.Name = "lblPlatillo"
        Me.lblPlatillo.Size = New System.Drawing.Size(110, 16)
        Me.lblPlatillo.Text = "Platillo :"
        '
        'cmbPlatillo
        '
        Me.cmbPlatillo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlatillo.Location = New System.Drawing.Point(120, 93)
        Me.cmbPlatillo.Name = "cmbPlatillo"
        Me.cmbPlatillo.Size = New System.Drawing.Size(250, 21)
        Me.cmbPlatillo.TabIndex = 3
        '
        'dgvIngredientes
        '
        Me.dgvIngredientes.AllowUserToAddRows = False
        Me.dgvIngredientes.AllowUserToDeleteRows = False
        Me.dgvIngredientes.Location = New System.Drawing.Point(8, 124)
        Me.dgvIngredientes.MultiSelect = False
        Me.dgvIngredientes.Name = "dgvIngredientes"
        Me.dgvIngredientes.ReadOnly = True
        Me.dgvIngredientes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIngredientes.Size = New System.Drawing.Size(790, 220)
        Me.dgvIngredientes.TabIndex = 4
        '
        'lblSustituto
        '
        Me.lblSustituto.Location = New System.Drawing.Point(8, 356)
        Me.lblSustituto.Name = "lblSustituto"
        Me.lblSustituto.Size = New System.Drawing.Size(110, 16)
        Me.lblSustituto.Text = "Sustituir por :"
        '
        'cmbSustituto
        '
        Me.cmbSustituto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSustituto.Location = New System.Drawing.Point(120, 353)
        Me.cmbSustituto.Name = "cmbSustituto"
        Me.cmbSustituto.Size = New System.Drawing.Size(250, 21)
        Me.cmbSustituto.TabIndex = 5
        '
        'rdbSoloPlatillo
        '
        Me.rdbSoloPlatillo.Checked = True
        Me.rdbSoloPlatillo.Location = New System.Drawing.Point(380, 354)
        Me.rdbSoloPlatillo.Name = "rdbSoloPlatillo"
        Me.rdbSoloPlatillo.Size = New System.Drawing.Size(120, 20)
        Me.rdbSoloPlatillo.TabIndex = 6
        Me.rdbSoloPlatillo.TabStop = True
        Me.rdbSoloPlatillo.Text = "Sólo este platillo"
        '
        'rdbTodoRegimen
        '
        Me.rdbTodoRegimen.Location = New System.Drawing.Point(505, 354)
        Me.rdbTodoRegimen.Name = "rdbTodoRegimen"
        Me.rdbTodoRegimen.Size = New System.Drawing.Size(150, 20)
        Me.rdbTodoRegimen.TabIndex = 7
        Me.rdbTodoRegimen.Text = "Todo el régimen"
        '
        'btnSustituir
        '
        Me.btnSustituir.Location = New System.Drawing.Point(698, 352)
        Me.btnSustituir.Name = "btnSustituir"
        Me.btnSustituir.Size = New System.Drawing.Size(100, 23)
        Me.btnSustituir.TabIndex = 8
        Me.btnSustituir.Text = "&Sustituir"
        '
        'frmSustitucionIngredientes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(806, 386)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMinuta, Me.cmbMinuta, Me.lblRegimen, Me.cmbRegimen, Me.lblHorario, Me.cmbHorario, Me.lblPlatillo, Me.cmbPlatillo, Me.dgvIngredientes, Me.lblSustituto, Me.cmbSustituto, Me.rdbSoloPlatillo, Me.rdbTodoRegimen, Me.btnSustituir})
        Me.Name = "frmSustitucionIngredientes"
        Me.Text = "Sustitución de Ingredientes"
        CType(Me.dgvIngredientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMinuta As System.Windows.Forms.Label
    Friend WithEvents cmbMinuta As System.Windows.Forms.ComboBox
    Friend WithEvents lblRegimen As System.Windows.Forms.Label
    Friend WithEvents cmbRegimen As System.Windows.Forms.ComboBox
    Friend WithEvents lblHorario As System.Windows.Forms.Label
    Friend WithEvents cmbHorario As System.Windows.Forms.ComboBox
    Friend WithEvents lblPlatillo As System.Windows.Forms.Label
    Friend WithEvents cmbPlatillo As System.Windows.Forms.ComboBox
    Friend WithEvents dgvIngredientes As System.Windows.Forms.DataGridView
    Friend WithEvents lblSustituto As System.Windows.Forms.Label
    Friend WithEvents cmbSustituto As System.Windows.Forms.ComboBox
    Friend WithEvents rdbSoloPlatillo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbTodoRegimen As System.Windows.Forms.RadioButton
    Friend WithEvents btnSustituir As System.Windows.Forms.Button
End Class
