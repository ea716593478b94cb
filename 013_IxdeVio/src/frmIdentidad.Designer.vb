<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIdentidad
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
        Me.components = New System.ComponentModel.Container()
        Me.gbUsuario = New System.Windows.Forms.GroupBox()
        Me.txtConfirmPass = New IxdeVio.TextValidator(Me.components)
        Me.txtPass = New IxdeVio.TextValidator(Me.components)
        Me.txtLogin = New IxdeVio.TextValidator(Me.components)
        Me.dateExpiPass = New System.Windows.Forms.DateTimePicker()
        Me.cboPerfiles = New System.Windows.Forms.ComboBox()
        Me.cboPersonas = New System.Windows.Forms.ComboBox()
        Me.lblExpContrasena = New System.Windows.Forms.Label()
        Me.lblConfirmarPass = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.lblPerfil = New System.Windows.Forms.Label()
        Me.lblPersona = New System.Windows.Forms.Label()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnAgregar = New System.Windows.Forms.Button()
        Me.gbUsuario.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbUsuario
        '
        Me.gbUsuario.Controls.Add(Me.txtConfirmPass)
        Me.gbUsuario.Controls.Add(Me.txtPass)
        Me.gbUsuario.Controls.Add(Me.txtLogin)
        Me.gbUsuario.Controls.Add(Me.dateExpiPass)
        Me.gbUsuario.Controls.Add(Me.cboPerfiles)
        Me.gbUsuario.Controls.Add(Me.cboPersonas)
        Me.gbUsuario.Controls.Add(Me.lblExpContrasena)
        Me.gbUsuario.Controls.Add(Me.lblConfirmarPass)
        Me.gbUsuario.Controls.Add(Me.lblPassword)
        Me.gbUsuario.Controls.Add(Me.lblLogin)
        Me.gbUsuario.Controls.Add(Me.lblPerfil)
        Me.gbUsuario.Controls.Add(Me.lblPersona)
        Me.gbUsuario.Location = New System.Drawing.Point(13, 13)
        Me.gbUsuario.Name = "gbUsuario"
        Me.gbUsuario.Size = New System.Drawing.Size(370, 199)
        Me.gbUsuario.TabIndex = 0
        Me.gbUsuario.TabStop = False
        Me.gbUsuario.Text = "Usuario"
        '
        'txtConfirmPass
        '
        Me.txtConfirmPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtConfirmPass.Location = New System.Drawing.Point(99, 127)
        Me.txtConfirmPass.MaskSize = 10
        Me.txtConfirmPass.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtConfirmPass.Name = "txtConfirmPass"
        Me.txtConfirmPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPass.Pattern = Nothing
        Me.txtConfirmPass.Requerido = False
        Me.txtConfirmPass.Size = New System.Drawing.Size(100, 20)
        Me.txtConfirmPass.TabIndex = 9
        Me.txtConfirmPass.UpperCase = "True"
        '
        'txtPass
        '
        Me.txtPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPass.Location = New System.Drawing.Point(99, 103)
        Me.txtPass.MaskSize = 10
        Me.txtPass.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Pattern = Nothing
        Me.txtPass.Requerido = False
        Me.txtPass.Size = New System.Drawing.Size(100, 20)
        Me.txtPass.TabIndex = 7
        Me.txtPass.UpperCase = "True"
        '
        'txtLogin
        '
        Me.txtLogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogin.Location = New System.Drawing.Point(99, 77)
        Me.txtLogin.MaskSize = 10
        Me.txtLogin.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Pattern = Nothing
        Me.txtLogin.Requerido = False
        Me.txtLogin.Size = New System.Drawing.Size(100, 20)
        Me.txtLogin.TabIndex = 5
        Me.txtLogin.UpperCase = "True"
        '
        'dateExpiPass
        '
        Me.dateExpiPass.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dateExpiPass.Location = New System.Drawing.Point(99, 151)
        Me.dateExpiPass.Name = "dateExpiPass"
        Me.dateExpiPass.Size = New System.Drawing.Size(100, 20)
        Me.dateExpiPass.TabIndex = 11
        '
        'cboPerfiles
        '
        Me.cboPerfiles.FormattingEnabled = True
        Me.cboPerfiles.Location = New System.Drawing.Point(99, 50)
        Me.cboPerfiles.Name = "cboPerfiles"
        Me.cboPerfiles.Size = New System.Drawing.Size(265, 21)
        Me.cboPerfiles.TabIndex = 3
        '
        'cboPersonas
        '
        Me.cboPersonas.FormattingEnabled = True
        Me.cboPersonas.Location = New System.Drawing.Point(99, 23)
        Me.cboPersonas.Name = "cboPersonas"
        Me.cboPersonas.Size = New System.Drawing.Size(265, 21)
        Me.cboPersonas.TabIndex = 1
        '
        'lblExpContrasena
        '
        Me.lblExpContrasena.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblExpContrasena.Location = New System.Drawing.Point(8, 153)
        Me.lblExpContrasena.Name = "lblExpContrasena"
        Me.lblExpContrasena.Size = New System.Drawing.Size(85, 35)
        Me.lblExpContrasena.TabIndex = 10
        Me.lblExpContrasena.Text = "Experiración de contraseña"
        '
        'lblConfirmarPass
        '
        Me.lblConfirmarPass.AutoSize = True
        Me.lblConfirmarPass.Location = New System.Drawing.Point(7, 127)
        Me.lblConfirmarPass.Name = "lblConfirmarPass"
        Me.lblConfirmarPass.Size = New System.Drawing.Size(75, 13)
        Me.lblConfirmarPass.TabIndex = 8
        Me.lblConfirmarPass.Text = "Confirme Pwd:"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(7, 103)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(59, 13)
        Me.lblPassword.TabIndex = 6
        Me.lblPassword.Text = "Paswword:"
        '
        'lblLogin
        '
        Me.lblLogin.AutoSize = True
        Me.lblLogin.Location = New System.Drawing.Point(7, 79)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(36, 13)
        Me.lblLogin.TabIndex = 4
        Me.lblLogin.Text = "Login:"
        '
        'lblPerfil
        '
        Me.lblPerfil.AutoSize = True
        Me.lblPerfil.Location = New System.Drawing.Point(7, 53)
        Me.lblPerfil.Name = "lblPerfil"
        Me.lblPerfil.Size = New System.Drawing.Size(33, 13)
        Me.lblPerfil.TabIndex = 2
        Me.lblPerfil.Text = "Perfil:"
        '
        'lblPersona
        '
        Me.lblPersona.AutoSize = True
        Me.lblPersona.Location = New System.Drawing.Point(7, 26)
        Me.lblPersona.Name = "lblPersona"
        Me.lblPersona.Size = New System.Drawing.Size(49, 13)
        Me.lblPersona.TabIndex = 0
        Me.lblPersona.Text = "Persona:"
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(308, 223)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 2
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(227, 223)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregar.TabIndex = 1
        Me.btnAgregar.Text = "Agregar"
        Me.btnAgregar.UseVisualStyleBackColor = True
        '
        'frmIdentidad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(395, 258)
        Me.Controls.Add(Me.btnAgregar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.gbUsuario)
        Me.Name = "frmIdentidad"
        Me.Text = "Agregar Ususario"
        Me.gbUsuario.ResumeLayout(False)
        Me.gbUsuario.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbUsuario As System.Windows.Forms.GroupBox
    Friend WithEvents cboPerfiles As System.Windows.Forms.ComboBox
    Friend WithEvents cboPersonas As System.Windows.Forms.ComboBox
    Friend WithEvents lblExpContrasena As System.Windows.Forms.Label
    Friend WithEvents lblConfirmarPass As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblLogin As System.Windows.Forms.Label
    Friend WithEvents lblPerfil As System.Windows.Forms.Label
    Friend WithEvents lblPersona As System.Windows.Forms.Label
    Friend WithEvents dateExpiPass As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents txtLogin As IxdeVio.TextValidator
    Friend WithEvents txtConfirmPass As IxdeVio.TextValidator
    Friend WithEvents txtPass As IxdeVio.TextValidator
End Class
