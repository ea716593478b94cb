<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambiaNSS
    Inherits AbstractForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCambiaNSS))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblNombreAsegurado = New System.Windows.Forms.Label()
        Me.lblNombreAseg = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarAseg = New System.Windows.Forms.Button()
        Me.lblIndicaciones = New System.Windows.Forms.Label()
        Me.txtNSSNuevo = New IxdeVio.TextValidator(Me.components)
        Me.txtNSSAnterior = New IxdeVio.TextValidator(Me.components)
        Me.lblNSSNuevo = New System.Windows.Forms.Label()
        Me.lblNSSAnterior = New System.Windows.Forms.Label()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblNombreAsegurado)
        Me.GroupBox1.Controls.Add(Me.lblNombreAseg)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(334, 44)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblNombreAsegurado
        '
        Me.lblNombreAsegurado.AutoSize = True
        Me.lblNombreAsegurado.Location = New System.Drawing.Point(131, 20)
        Me.lblNombreAsegurado.Name = "lblNombreAsegurado"
        Me.lblNombreAsegurado.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreAsegurado.TabIndex = 1
        '
        'lblNombreAseg
        '
        Me.lblNombreAseg.AutoSize = True
        Me.lblNombreAseg.Location = New System.Drawing.Point(7, 20)
        Me.lblNombreAseg.Name = "lblNombreAseg"
        Me.lblNombreAseg.Size = New System.Drawing.Size(118, 13)
        Me.lblNombreAseg.TabIndex = 0
        Me.lblNombreAseg.Text = "Nombre del Tutor:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnBuscarAseg)
        Me.GroupBox2.Controls.Add(Me.lblIndicaciones)
        Me.GroupBox2.Controls.Add(Me.txtNSSNuevo)
        Me.GroupBox2.Controls.Add(Me.txtNSSAnterior)
        Me.GroupBox2.Controls.Add(Me.lblNSSNuevo)
        Me.GroupBox2.Controls.Add(Me.lblNSSAnterior)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 62)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(334, 160)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'btnBuscarAseg
        '
        Me.btnBuscarAseg.Image = CType(resources.GetObject("btnBuscarAseg.Image"), System.Drawing.Image)
        Me.btnBuscarAseg.Location = New System.Drawing.Point(288, 16)
        Me.btnBuscarAseg.Name = "btnBuscarAseg"
        Me.btnBuscarAseg.Size = New System.Drawing.Size(24, 24)
        Me.btnBuscarAseg.TabIndex = 4
        Me.btnBuscarAseg.UseVisualStyleBackColor = True
        '
        'lblIndicaciones
        '
        Me.lblIndicaciones.AutoSize = True
        Me.lblIndicaciones.Location = New System.Drawing.Point(7, 86)
        Me.lblIndicaciones.Name = "lblIndicaciones"
        Me.lblIndicaciones.Size = New System.Drawing.Size(326, 52)
        Me.lblIndicaciones.TabIndex = 5
        Me.lblIndicaciones.Text = "INDICACIONES: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SELECCIONE EL ASEGURADO AL QUE SE LE REALIZARA " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "EL CAMBIO " & _
    "DE NSS DESPUES INGRESE EL NUEVO NUMERO  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DE SEGURIDAD SOCIAL. POR ULTIMO OPRIMA MODIFICAR"
        '
        'txtNSSNuevo
        '
        Me.txtNSSNuevo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNSSNuevo.Location = New System.Drawing.Point(82, 49)
        Me.txtNSSNuevo.MaskSize = 11
        Me.txtNSSNuevo.MaskType = IxdeVio.TextValidator.Types.SSN
        Me.txtNSSNuevo.MaxLength = 11
        Me.txtNSSNuevo.Name = "txtNSSNuevo"
        Me.txtNSSNuevo.Pattern = Nothing
        Me.txtNSSNuevo.Requerido = True
        Me.txtNSSNuevo.Size = New System.Drawing.Size(200, 20)
        Me.txtNSSNuevo.TabIndex = 3
        Me.txtNSSNuevo.UpperCase = "True"
        '
        'txtNSSAnterior
        '
        Me.txtNSSAnterior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNSSAnterior.Location = New System.Drawing.Point(82, 20)
        Me.txtNSSAnterior.MaskSize = 11
        Me.txtNSSAnterior.MaskType = IxdeVio.TextValidator.Types.SSN
        Me.txtNSSAnterior.MaxLength = 11
        Me.txtNSSAnterior.Name = "txtNSSAnterior"
        Me.txtNSSAnterior.Pattern = Nothing
        Me.txtNSSAnterior.Requerido = False
        Me.txtNSSAnterior.Size = New System.Drawing.Size(200, 20)
        Me.txtNSSAnterior.TabIndex = 1
        Me.txtNSSAnterior.UpperCase = "True"
        '
        'lblNSSNuevo
        '
        Me.lblNSSNuevo.AutoSize = True
        Me.lblNSSNuevo.Location = New System.Drawing.Point(10, 56)
        Me.lblNSSNuevo.Name = "lblNSSNuevo"
        Me.lblNSSNuevo.Size = New System.Drawing.Size(67, 13)
        Me.lblNSSNuevo.TabIndex = 2
        Me.lblNSSNuevo.Text = "NSS Nuevo:"
        '
        'lblNSSAnterior
        '
        Me.lblNSSAnterior.AutoSize = True
        Me.lblNSSAnterior.Location = New System.Drawing.Point(10, 27)
        Me.lblNSSAnterior.Name = "lblNSSAnterior"
        Me.lblNSSAnterior.Size = New System.Drawing.Size(71, 13)
        Me.lblNSSAnterior.TabIndex = 0
        Me.lblNSSAnterior.Text = "NSS Anterior:"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(270, 229)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(189, 228)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 3
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(108, 228)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(75, 23)
        Me.btnLimpiar.TabIndex = 2
        Me.btnLimpiar.Text = "Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'frmCambiaNSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(358, 264)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCambiaNSS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modifica NSS"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombreAsegurado As System.Windows.Forms.Label
    Friend WithEvents lblNombreAseg As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNSSAnterior As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents btnBuscarAseg As System.Windows.Forms.Button
    Friend WithEvents lblIndicaciones As System.Windows.Forms.Label
    Friend WithEvents txtNSSNuevo As IxdeVio.TextValidator
    Friend WithEvents txtNSSAnterior As IxdeVio.TextValidator
    Friend WithEvents lblNSSNuevo As System.Windows.Forms.Label
End Class
