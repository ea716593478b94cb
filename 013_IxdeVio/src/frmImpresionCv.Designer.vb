<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpresionCv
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
    'Se puede modificar mediante el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpresionCv))
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.lblCurp = New System.Windows.Forms.Label()
        Me.txtFolio = New IxdeVio.TextValidator(Me.components)
        Me.lblNombrePersonal = New System.Windows.Forms.Label()
        Me.gbPersonal = New System.Windows.Forms.GroupBox()
        Me.txtCategoria = New System.Windows.Forms.TextBox()
        Me.lblCategoria = New System.Windows.Forms.Label()
        Me.lblSalaAtencion = New System.Windows.Forms.Label()
        Me.txtSalaAtencion = New System.Windows.Forms.TextBox()
        Me.btnBuscaFolio = New System.Windows.Forms.Button()
        Me.txtCURP = New IxdeVio.TextValidator(Me.components)
        Me.gbPersonal.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnImprimir
        '
        Me.btnImprimir.Enabled = False
        Me.btnImprimir.Location = New System.Drawing.Point(177, 183)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(75, 23)
        Me.btnImprimir.TabIndex = 1
        Me.btnImprimir.Text = "&Vista Previa"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(271, 183)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'lblCurp
        '
        Me.lblCurp.AutoSize = True
        Me.lblCurp.Location = New System.Drawing.Point(49, 24)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(46, 13)
        Me.lblCurp.TabIndex = 1
        Me.lblCurp.Text = "CURP : "
        '
        'txtFolio
        '
        Me.txtFolio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolio.Enabled = False
        Me.txtFolio.Location = New System.Drawing.Point(242, 22)
        Me.txtFolio.MaskSize = 18
        Me.txtFolio.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtFolio.MaxLength = 18
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Pattern = Nothing
        Me.txtFolio.Requerido = True
        Me.txtFolio.Size = New System.Drawing.Size(96, 20)
        Me.txtFolio.TabIndex = 3
        Me.txtFolio.UpperCase = "True"
        Me.txtFolio.Visible = False
        '
        'lblNombrePersonal
        '
        Me.lblNombrePersonal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombrePersonal.Location = New System.Drawing.Point(8, 58)
        Me.lblNombrePersonal.Name = "lblNombrePersonal"
        Me.lblNombrePersonal.Size = New System.Drawing.Size(322, 20)
        Me.lblNombrePersonal.TabIndex = 4
        Me.lblNombrePersonal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbPersonal
        '
        Me.gbPersonal.Controls.Add(Me.txtCategoria)
        Me.gbPersonal.Controls.Add(Me.lblCategoria)
        Me.gbPersonal.Controls.Add(Me.lblSalaAtencion)
        Me.gbPersonal.Controls.Add(Me.txtSalaAtencion)
        Me.gbPersonal.Controls.Add(Me.btnBuscaFolio)
        Me.gbPersonal.Controls.Add(Me.lblNombrePersonal)
        Me.gbPersonal.Controls.Add(Me.txtFolio)
        Me.gbPersonal.Controls.Add(Me.lblCurp)
        Me.gbPersonal.Controls.Add(Me.txtCURP)
        Me.gbPersonal.Location = New System.Drawing.Point(8, 12)
        Me.gbPersonal.Name = "gbPersonal"
        Me.gbPersonal.Size = New System.Drawing.Size(341, 165)
        Me.gbPersonal.TabIndex = 0
        Me.gbPersonal.TabStop = False
        Me.gbPersonal.Text = "Personal"
        '
        'txtCategoria
        '
        Me.txtCategoria.Location = New System.Drawing.Point(147, 95)
        Me.txtCategoria.Name = "txtCategoria"
        Me.txtCategoria.ReadOnly = True
        Me.txtCategoria.Size = New System.Drawing.Size(183, 20)
        Me.txtCategoria.TabIndex = 6
        '
        'lblCategoria
        '
        Me.lblCategoria.AutoSize = True
        Me.lblCategoria.Location = New System.Drawing.Point(49, 98)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(63, 13)
        Me.lblCategoria.TabIndex = 5
        Me.lblCategoria.Text = "Categoría : "
        '
        'lblSalaAtencion
        '
        Me.lblSalaAtencion.AutoSize = True
        Me.lblSalaAtencion.Location = New System.Drawing.Point(49, 127)
        Me.lblSalaAtencion.Name = "lblSalaAtencion"
        Me.lblSalaAtencion.Size = New System.Drawing.Size(97, 13)
        Me.lblSalaAtencion.TabIndex = 7
        Me.lblSalaAtencion.Text = "Sala de Atención : "
        '
        'txtSalaAtencion
        '
        Me.txtSalaAtencion.Location = New System.Drawing.Point(147, 127)
        Me.txtSalaAtencion.Name = "txtSalaAtencion"
        Me.txtSalaAtencion.ReadOnly = True
        Me.txtSalaAtencion.Size = New System.Drawing.Size(183, 20)
        Me.txtSalaAtencion.TabIndex = 8
        '
        'btnBuscaFolio
        '
        Me.btnBuscaFolio.BackColor = System.Drawing.Color.White
        Me.btnBuscaFolio.Image = CType(resources.GetObject("btnBuscaFolio.Image"), System.Drawing.Image)
        Me.btnBuscaFolio.Location = New System.Drawing.Point(8, 18)
        Me.btnBuscaFolio.Name = "btnBuscaFolio"
        Me.btnBuscaFolio.Size = New System.Drawing.Size(32, 24)
        Me.btnBuscaFolio.TabIndex = 0
        Me.btnBuscaFolio.UseVisualStyleBackColor = True
        '
        'txtCURP
        '
        Me.txtCURP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCURP.Enabled = False
        Me.txtCURP.Location = New System.Drawing.Point(107, 22)
        Me.txtCURP.MaskSize = 18
        Me.txtCURP.MaskType = IxdeVio.TextValidator.Types.CURP
        Me.txtCURP.MaxLength = 18
        Me.txtCURP.Name = "txtCURP"
        Me.txtCURP.Pattern = Nothing
        Me.txtCURP.Requerido = True
        Me.txtCURP.Size = New System.Drawing.Size(137, 20)
        Me.txtCURP.TabIndex = 2
        Me.txtCURP.UpperCase = "True"
        '
        'frmImpresionCv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(358, 214)
        Me.Controls.Add(Me.gbPersonal)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnImprimir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImpresionCv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Imprimir Curriculum de Personal"
        Me.TransparencyKey = System.Drawing.Color.Empty
        Me.gbPersonal.ResumeLayout(False)
        Me.gbPersonal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtFolio As IxdeVio.TextValidator
    Friend WithEvents lblNombrePersonal As System.Windows.Forms.Label
    Friend WithEvents gbPersonal As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscaFolio As System.Windows.Forms.Button
    Friend WithEvents lblCategoria As System.Windows.Forms.Label
    Friend WithEvents lblSalaAtencion As System.Windows.Forms.Label
    Friend WithEvents txtSalaAtencion As System.Windows.Forms.TextBox
    Friend WithEvents txtCategoria As System.Windows.Forms.TextBox
    Friend WithEvents txtCURP As IxdeVio.TextValidator
End Class
