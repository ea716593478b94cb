<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambiaCurpPersonal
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCambiaCurpPersonal))
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCURPNuevo = New IxdeVio.TextValidator(Me.components)
        Me.txtCURP = New IxdeVio.TextValidator(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLookUpCURP = New System.Windows.Forms.Button()
        Me.lblCURPNuevo = New System.Windows.Forms.Label()
        Me.lblCURPAnterior = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblNombrePersonal = New System.Windows.Forms.Label()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(109, 209)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(75, 23)
        Me.btnLimpiar.TabIndex = 7
        Me.btnLimpiar.Text = "Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(190, 209)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 8
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(271, 209)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 9
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCURPNuevo)
        Me.GroupBox2.Controls.Add(Me.txtCURP)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.btnLookUpCURP)
        Me.GroupBox2.Controls.Add(Me.lblCURPNuevo)
        Me.GroupBox2.Controls.Add(Me.lblCURPAnterior)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 61)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(334, 141)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'txtCURPNuevo
        '
        Me.txtCURPNuevo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCURPNuevo.Location = New System.Drawing.Point(94, 46)
        Me.txtCURPNuevo.MaskSize = 18
        Me.txtCURPNuevo.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtCURPNuevo.MaxLength = 18
        Me.txtCURPNuevo.Name = "txtCURPNuevo"
        Me.txtCURPNuevo.Pattern = Nothing
        Me.txtCURPNuevo.Requerido = True
        Me.txtCURPNuevo.Size = New System.Drawing.Size(178, 20)
        Me.txtCURPNuevo.TabIndex = 2
        Me.txtCURPNuevo.UpperCase = "True"
        '
        'txtCURP
        '
        Me.txtCURP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCURP.Location = New System.Drawing.Point(95, 19)
        Me.txtCURP.MaskSize = 18
        Me.txtCURP.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtCURP.MaxLength = 18
        Me.txtCURP.Name = "txtCURP"
        Me.txtCURP.Pattern = Nothing
        Me.txtCURP.Requerido = True
        Me.txtCURP.Size = New System.Drawing.Size(178, 20)
        Me.txtCURP.TabIndex = 1
        Me.txtCURP.UpperCase = "True"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(297, 52)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "INDICACIONES: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SELECCIONE AL PERSONAL AL QUE SE REALIZARA EL " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CAMBIO DE" & _
    " CURP. DESPUES INGRESE EL NUEVO CURP" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "POR ULTIMO OPRIMA MODIFICAR."
        '
        'btnLookUpCURP
        '
        Me.btnLookUpCURP.Image = CType(resources.GetObject("btnLookUpCURP.Image"), System.Drawing.Image)
        Me.btnLookUpCURP.Location = New System.Drawing.Point(279, 17)
        Me.btnLookUpCURP.Name = "btnLookUpCURP"
        Me.btnLookUpCURP.Size = New System.Drawing.Size(32, 24)
        Me.btnLookUpCURP.TabIndex = 3
        Me.btnLookUpCURP.UseVisualStyleBackColor = True
        '
        'lblCURPNuevo
        '
        Me.lblCURPNuevo.AutoSize = True
        Me.lblCURPNuevo.Location = New System.Drawing.Point(10, 51)
        Me.lblCURPNuevo.Name = "lblCURPNuevo"
        Me.lblCURPNuevo.Size = New System.Drawing.Size(75, 13)
        Me.lblCURPNuevo.TabIndex = 1
        Me.lblCURPNuevo.Text = "CURP Nuevo:"
        '
        'lblCURPAnterior
        '
        Me.lblCURPAnterior.AutoSize = True
        Me.lblCURPAnterior.Location = New System.Drawing.Point(10, 20)
        Me.lblCURPAnterior.Name = "lblCURPAnterior"
        Me.lblCURPAnterior.Size = New System.Drawing.Size(79, 13)
        Me.lblCURPAnterior.TabIndex = 0
        Me.lblCURPAnterior.Text = "CURP Anterior:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblNombrePersonal)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(334, 43)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'lblNombrePersonal
        '
        Me.lblNombrePersonal.AutoSize = True
        Me.lblNombrePersonal.Location = New System.Drawing.Point(123, 16)
        Me.lblNombrePersonal.Name = "lblNombrePersonal"
        Me.lblNombrePersonal.Size = New System.Drawing.Size(0, 13)
        Me.lblNombrePersonal.TabIndex = 1
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(7, 16)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(107, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre del personal:"
        '
        'frmCambiaCurpPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(358, 245)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCambiaCurpPersonal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modifica CURP de Personal"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCURPNuevo As IxdeVio.TextValidator
    Friend WithEvents txtCURP As IxdeVio.TextValidator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLookUpCURP As System.Windows.Forms.Button
    Friend WithEvents lblCURPNuevo As System.Windows.Forms.Label
    Friend WithEvents lblCURPAnterior As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombrePersonal As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
End Class
