<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambiaCURP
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCambiaCURP))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblNombreNino = New System.Windows.Forms.Label
        Me.lblNombre = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtCURPNuevo = New IxdeVio.TextValidator(Me.components)
        Me.txtCurp = New IxdeVio.TextValidator(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnLookUpCURP = New System.Windows.Forms.Button
        Me.lblCURPNuevo = New System.Windows.Forms.Label
        Me.lblCURPAnterior = New System.Windows.Forms.Label
        Me.btnSalir = New System.Windows.Forms.Button
        Me.btnModificar = New System.Windows.Forms.Button
        Me.btnLimpiar = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblNombreNino)
        Me.GroupBox1.Controls.Add(Me.lblNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(334, 43)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblNombreNino
        '
        Me.lblNombreNino.AutoSize = True
        Me.lblNombreNino.Location = New System.Drawing.Point(96, 16)
        Me.lblNombreNino.Name = "lblNombreNino"
        Me.lblNombreNino.Size = New System.Drawing.Size(0, 13)
        Me.lblNombreNino.TabIndex = 1
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(7, 16)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(87, 13)
        Me.lblNombre.TabIndex = 0
        Me.lblNombre.Text = "Nombre del niño:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCURPNuevo)
        Me.GroupBox2.Controls.Add(Me.txtCurp)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.btnLookUpCURP)
        Me.GroupBox2.Controls.Add(Me.lblCURPNuevo)
        Me.GroupBox2.Controls.Add(Me.lblCURPAnterior)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 61)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(334, 141)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'txtCURPNuevo
        '
        Me.txtCURPNuevo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCURPNuevo.Location = New System.Drawing.Point(95, 45)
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
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Location = New System.Drawing.Point(95, 19)
        Me.txtCurp.MaskSize = 18
        Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtCurp.MaxLength = 18
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Pattern = Nothing
        Me.txtCurp.ReadOnly = True
        Me.txtCurp.Requerido = True
        Me.txtCurp.Size = New System.Drawing.Size(178, 20)
        Me.txtCurp.TabIndex = 1
        Me.txtCurp.UpperCase = "True"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(323, 52)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "INDICACIONES: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SELECCIONE EL NINO AL QUE SE REALIZARA EL CAMBIO " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DE CURP. DESPUES INGRESE EL NUEVO" & _
            " CURP POR ULTIMO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OPRIMA MODIFICAR."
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
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(271, 208)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Location = New System.Drawing.Point(190, 209)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(75, 23)
        Me.btnModificar.TabIndex = 3
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(109, 209)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(75, 23)
        Me.btnLimpiar.TabIndex = 2
        Me.btnLimpiar.Text = "Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'frmCambiaCURP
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
        Me.Name = "frmCambiaCURP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modifica CURP"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCURPNuevo As System.Windows.Forms.Label
    Friend WithEvents lblCURPAnterior As System.Windows.Forms.Label
    Friend WithEvents btnLookUpCURP As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents txtCURPNuevo As IxdeVio.TextValidator
    Friend WithEvents txtCurp As IxdeVio.TextValidator

End Class
