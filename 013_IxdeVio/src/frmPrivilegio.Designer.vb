<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrivilegio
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAsociar = New System.Windows.Forms.Button()
        Me.cmbPermisos = New System.Windows.Forms.ComboBox()
        Me.cmbPerfiles = New System.Windows.Forms.ComboBox()
        Me.lblPermisos = New System.Windows.Forms.Label()
        Me.lblPrivilegios = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkRolPrm = New System.Windows.Forms.CheckBox()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAsociar)
        Me.GroupBox1.Controls.Add(Me.cmbPermisos)
        Me.GroupBox1.Controls.Add(Me.cmbPerfiles)
        Me.GroupBox1.Controls.Add(Me.lblPermisos)
        Me.GroupBox1.Controls.Add(Me.lblPrivilegios)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 88)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Asignación de Privilegios"
        '
        'btnAsociar
        '
        Me.btnAsociar.Location = New System.Drawing.Point(320, 16)
        Me.btnAsociar.Name = "btnAsociar"
        Me.btnAsociar.Size = New System.Drawing.Size(76, 23)
        Me.btnAsociar.TabIndex = 4
        Me.btnAsociar.Text = "&Asociar"
        Me.btnAsociar.UseVisualStyleBackColor = True
        '
        'cmbPermisos
        '
        Me.cmbPermisos.FormattingEnabled = True
        Me.cmbPermisos.Location = New System.Drawing.Point(64, 56)
        Me.cmbPermisos.Name = "cmbPermisos"
        Me.cmbPermisos.Size = New System.Drawing.Size(240, 21)
        Me.cmbPermisos.TabIndex = 3
        '
        'cmbPerfiles
        '
        Me.cmbPerfiles.FormattingEnabled = True
        Me.cmbPerfiles.Location = New System.Drawing.Point(64, 24)
        Me.cmbPerfiles.Name = "cmbPerfiles"
        Me.cmbPerfiles.Size = New System.Drawing.Size(240, 21)
        Me.cmbPerfiles.TabIndex = 1
        '
        'lblPermisos
        '
        Me.lblPermisos.AutoSize = True
        Me.lblPermisos.Location = New System.Drawing.Point(8, 56)
        Me.lblPermisos.Name = "lblPermisos"
        Me.lblPermisos.Size = New System.Drawing.Size(55, 13)
        Me.lblPermisos.TabIndex = 2
        Me.lblPermisos.Text = "Permisos :"
        '
        'lblPrivilegios
        '
        Me.lblPrivilegios.AutoSize = True
        Me.lblPrivilegios.Location = New System.Drawing.Point(8, 24)
        Me.lblPrivilegios.Name = "lblPrivilegios"
        Me.lblPrivilegios.Size = New System.Drawing.Size(47, 13)
        Me.lblPrivilegios.TabIndex = 0
        Me.lblPrivilegios.Text = "Perfiles :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkRolPrm)
        Me.GroupBox2.Controls.Add(Me.btnAgregar)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 72)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Agregar Roles"
        '
        'chkRolPrm
        '
        Me.chkRolPrm.AutoSize = True
        Me.chkRolPrm.Location = New System.Drawing.Point(64, 48)
        Me.chkRolPrm.Name = "chkRolPrm"
        Me.chkRolPrm.Size = New System.Drawing.Size(113, 17)
        Me.chkRolPrm.TabIndex = 2
        Me.chkRolPrm.Text = "El rol nunca expira"
        Me.chkRolPrm.UseVisualStyleBackColor = True
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(320, 16)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(76, 23)
        Me.btnAgregar.TabIndex = 3
        Me.btnAgregar.Text = "A&gregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(64, 23)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(240, 20)
        Me.txtNombre.TabIndex = 1
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(8, 24)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre :"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(336, 184)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(76, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'frmPrivilegio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(426, 215)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrivilegio"
        Me.Text = "Asignación de Privilegios y Roles"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrivilegios As System.Windows.Forms.Label
    Friend WithEvents lblPermisos As System.Windows.Forms.Label
    Friend WithEvents cmbPerfiles As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPermisos As System.Windows.Forms.ComboBox
    Friend WithEvents btnAsociar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents chkRolPrm As System.Windows.Forms.CheckBox
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
