<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscaPersonalBajaCurp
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
        Me.components = New System.ComponentModel.Container
        Me.gbFiltroBusqueda = New System.Windows.Forms.GroupBox
        Me.txtCurp = New IxdeVio.TextValidator(Me.components)
        Me.lblCurp = New System.Windows.Forms.Label
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblNombre = New System.Windows.Forms.Label
        Me.txtApellidoMaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblApellidoMaterno = New System.Windows.Forms.Label
        Me.txtApellidoPaterno = New IxdeVio.TextValidator(Me.components)
        Me.lblApellidoPaterno = New System.Windows.Forms.Label
        Me.gbPersonalBaja = New System.Windows.Forms.GroupBox
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.dgvBuscaPersonalBajaCurp = New System.Windows.Forms.DataGridView
        Me.btnSalir = New System.Windows.Forms.Button
        Me.sCurp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sApellidoPaterno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sApellidoMaterno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescCategoria = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sDescSala = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gbFiltroBusqueda.SuspendLayout()
        Me.gbPersonalBaja.SuspendLayout()
        CType(Me.dgvBuscaPersonalBajaCurp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbFiltroBusqueda
        '
        Me.gbFiltroBusqueda.Controls.Add(Me.txtCurp)
        Me.gbFiltroBusqueda.Controls.Add(Me.lblCurp)
        Me.gbFiltroBusqueda.Controls.Add(Me.txtNombre)
        Me.gbFiltroBusqueda.Controls.Add(Me.lblNombre)
        Me.gbFiltroBusqueda.Controls.Add(Me.txtApellidoMaterno)
        Me.gbFiltroBusqueda.Controls.Add(Me.lblApellidoMaterno)
        Me.gbFiltroBusqueda.Controls.Add(Me.txtApellidoPaterno)
        Me.gbFiltroBusqueda.Controls.Add(Me.lblApellidoPaterno)
        Me.gbFiltroBusqueda.Location = New System.Drawing.Point(9, 278)
        Me.gbFiltroBusqueda.Name = "gbFiltroBusqueda"
        Me.gbFiltroBusqueda.Size = New System.Drawing.Size(632, 88)
        Me.gbFiltroBusqueda.TabIndex = 3
        Me.gbFiltroBusqueda.TabStop = False
        Me.gbFiltroBusqueda.Text = "Buscar Por"
        '
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Location = New System.Drawing.Point(405, 56)
        Me.txtCurp.MaskSize = 18
        Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtCurp.MaxLength = 18
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Pattern = Nothing
        Me.txtCurp.Requerido = False
        Me.txtCurp.Size = New System.Drawing.Size(200, 20)
        Me.txtCurp.TabIndex = 7
        Me.txtCurp.UpperCase = "True"
        '
        'lblCurp
        '
        Me.lblCurp.AutoSize = True
        Me.lblCurp.Location = New System.Drawing.Point(349, 56)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(55, 13)
        Me.lblCurp.TabIndex = 6
        Me.lblCurp.Text = "C.U.R.P. :"
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(405, 24)
        Me.txtNombre.MaskSize = 27
        Me.txtNombre.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Pattern = Nothing
        Me.txtNombre.Requerido = False
        Me.txtNombre.Size = New System.Drawing.Size(200, 20)
        Me.txtNombre.TabIndex = 3
        Me.txtNombre.UpperCase = "True"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(349, 24)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 2
        Me.lblNombre.Text = "Nombre :"
        '
        'txtApellidoMaterno
        '
        Me.txtApellidoMaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApellidoMaterno.Location = New System.Drawing.Point(116, 56)
        Me.txtApellidoMaterno.MaskSize = 27
        Me.txtApellidoMaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtApellidoMaterno.Name = "txtApellidoMaterno"
        Me.txtApellidoMaterno.Pattern = Nothing
        Me.txtApellidoMaterno.Requerido = False
        Me.txtApellidoMaterno.Size = New System.Drawing.Size(200, 20)
        Me.txtApellidoMaterno.TabIndex = 5
        Me.txtApellidoMaterno.UpperCase = "True"
        '
        'lblApellidoMaterno
        '
        Me.lblApellidoMaterno.AutoSize = True
        Me.lblApellidoMaterno.Location = New System.Drawing.Point(20, 56)
        Me.lblApellidoMaterno.Name = "lblApellidoMaterno"
        Me.lblApellidoMaterno.Size = New System.Drawing.Size(92, 13)
        Me.lblApellidoMaterno.TabIndex = 4
        Me.lblApellidoMaterno.Text = "Apellido Materno :"
        '
        'txtApellidoPaterno
        '
        Me.txtApellidoPaterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtApellidoPaterno.Location = New System.Drawing.Point(116, 24)
        Me.txtApellidoPaterno.MaskSize = 27
        Me.txtApellidoPaterno.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtApellidoPaterno.Name = "txtApellidoPaterno"
        Me.txtApellidoPaterno.Pattern = Nothing
        Me.txtApellidoPaterno.Requerido = False
        Me.txtApellidoPaterno.Size = New System.Drawing.Size(200, 20)
        Me.txtApellidoPaterno.TabIndex = 1
        Me.txtApellidoPaterno.UpperCase = "True"
        '
        'lblApellidoPaterno
        '
        Me.lblApellidoPaterno.AutoSize = True
        Me.lblApellidoPaterno.Location = New System.Drawing.Point(20, 24)
        Me.lblApellidoPaterno.Name = "lblApellidoPaterno"
        Me.lblApellidoPaterno.Size = New System.Drawing.Size(90, 13)
        Me.lblApellidoPaterno.TabIndex = 0
        Me.lblApellidoPaterno.Text = "Apellido Paterno :"
        '
        'gbPersonalBaja
        '
        Me.gbPersonalBaja.Controls.Add(Me.btnAceptar)
        Me.gbPersonalBaja.Controls.Add(Me.dgvBuscaPersonalBajaCurp)
        Me.gbPersonalBaja.Controls.Add(Me.btnSalir)
        Me.gbPersonalBaja.Location = New System.Drawing.Point(9, 10)
        Me.gbPersonalBaja.Name = "gbPersonalBaja"
        Me.gbPersonalBaja.Size = New System.Drawing.Size(632, 264)
        Me.gbPersonalBaja.TabIndex = 2
        Me.gbPersonalBaja.TabStop = False
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(461, 235)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'dgvBuscaPersonalBajaCurp
        '
        Me.dgvBuscaPersonalBajaCurp.AllowUserToAddRows = False
        Me.dgvBuscaPersonalBajaCurp.AllowUserToDeleteRows = False
        Me.dgvBuscaPersonalBajaCurp.AllowUserToOrderColumns = True
        Me.dgvBuscaPersonalBajaCurp.AllowUserToResizeRows = False
        Me.dgvBuscaPersonalBajaCurp.AutoGenerateColumns = False
        Me.dgvBuscaPersonalBajaCurp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBuscaPersonalBajaCurp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCurp, Me.sApellidoPaterno, Me.sApellidoMaterno, Me.sNombre, Me.sDescCategoria, Me.sDescSala})
        Me.dgvBuscaPersonalBajaCurp.Location = New System.Drawing.Point(7, 16)
        Me.dgvBuscaPersonalBajaCurp.Name = "dgvBuscaPersonalBajaCurp"
        Me.dgvBuscaPersonalBajaCurp.ReadOnly = True
        Me.dgvBuscaPersonalBajaCurp.Size = New System.Drawing.Size(618, 208)
        Me.dgvBuscaPersonalBajaCurp.TabIndex = 0
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(550, 235)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'sCurp
        '
        Me.sCurp.HeaderText = "CURP"
        Me.sCurp.Name = "sCurp"
        Me.sCurp.ReadOnly = True
        Me.sCurp.Width = 140
        '
        'sApellidoPaterno
        '
        Me.sApellidoPaterno.HeaderText = "Apellido Paterno"
        Me.sApellidoPaterno.Name = "sApellidoPaterno"
        Me.sApellidoPaterno.ReadOnly = True
        Me.sApellidoPaterno.Width = 130
        '
        'sApellidoMaterno
        '
        Me.sApellidoMaterno.HeaderText = "Apellido Materno"
        Me.sApellidoMaterno.Name = "sApellidoMaterno"
        Me.sApellidoMaterno.ReadOnly = True
        Me.sApellidoMaterno.Width = 130
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 150
        '
        'sDescCategoria
        '
        Me.sDescCategoria.HeaderText = "Categoría"
        Me.sDescCategoria.Name = "sDescCategoria"
        Me.sDescCategoria.ReadOnly = True
        Me.sDescCategoria.Visible = False
        '
        'sDescSala
        '
        Me.sDescSala.HeaderText = "Sala Atención"
        Me.sDescSala.Name = "sDescSala"
        Me.sDescSala.ReadOnly = True
        Me.sDescSala.Visible = False
        '
        'frmBuscaPersonalBajaCurp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(650, 376)
        Me.Controls.Add(Me.gbFiltroBusqueda)
        Me.Controls.Add(Me.gbPersonalBaja)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscaPersonalBajaCurp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Búsqueda de Personal Baja"
        Me.gbFiltroBusqueda.ResumeLayout(False)
        Me.gbFiltroBusqueda.PerformLayout()
        Me.gbPersonalBaja.ResumeLayout(False)
        CType(Me.dgvBuscaPersonalBajaCurp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbFiltroBusqueda As System.Windows.Forms.GroupBox
    Friend WithEvents txtCurp As TextValidator
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtNombre As TextValidator
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtApellidoMaterno As TextValidator
    Friend WithEvents lblApellidoMaterno As System.Windows.Forms.Label
    Friend WithEvents txtApellidoPaterno As TextValidator
    Friend WithEvents lblApellidoPaterno As System.Windows.Forms.Label
    Friend WithEvents gbPersonalBaja As System.Windows.Forms.GroupBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents dgvBuscaPersonalBajaCurp As System.Windows.Forms.DataGridView
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents sCurp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoPaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sApellidoMaterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescCategoria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSala As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
