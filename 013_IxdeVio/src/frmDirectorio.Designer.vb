<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDirectorio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDirectorio))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnBuscar = New System.Windows.Forms.Button
        Me.txtCurp = New IxdeVio.TextValidator(Me.components)
        Me.lblCurp = New System.Windows.Forms.Label
        Me.gbAsegurados = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnBuscar)
        Me.GroupBox1.Controls.Add(Me.txtCurp)
        Me.GroupBox1.Controls.Add(Me.lblCurp)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(536, 56)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnBuscar
        '
        Me.btnBuscar.BackColor = System.Drawing.Color.White
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(288, 21)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(24, 24)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Location = New System.Drawing.Point(80, 24)
        Me.txtCurp.MaskSize = 22
        Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtCurp.MaxLength = 22
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Pattern = Nothing
        Me.txtCurp.ReadOnly = True
        Me.txtCurp.Requerido = False
        Me.txtCurp.Size = New System.Drawing.Size(196, 20)
        Me.txtCurp.TabIndex = 1
        Me.txtCurp.TabStop = False
        Me.txtCurp.UpperCase = "True"
        '
        'lblCurp
        '
        Me.lblCurp.AutoSize = True
        Me.lblCurp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurp.Location = New System.Drawing.Point(8, 29)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(70, 13)
        Me.lblCurp.TabIndex = 0
        Me.lblCurp.Text = "CURP NIÑO :"
        '
        'gbAsegurados
        '
        Me.gbAsegurados.Location = New System.Drawing.Point(11, 64)
        Me.gbAsegurados.Name = "gbAsegurados"
        Me.gbAsegurados.Size = New System.Drawing.Size(536, 432)
        Me.gbAsegurados.TabIndex = 1
        Me.gbAsegurados.TabStop = False
        '
        'frmDirectorio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(560, 517)
        Me.Controls.Add(Me.gbAsegurados)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmDirectorio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Directorio"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtCurp As IxdeVio.TextValidator
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents gbAsegurados As System.Windows.Forms.GroupBox

End Class
