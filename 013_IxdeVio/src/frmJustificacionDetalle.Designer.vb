<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJustificacionDetalle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJustificacionDetalle))
        Me.gbSala = New System.Windows.Forms.GroupBox()
        Me.txtFechaHasta = New System.Windows.Forms.TextBox()
        Me.lblFechaHasta = New System.Windows.Forms.Label()
        Me.lblFechaDe = New System.Windows.Forms.Label()
        Me.lblTurno = New System.Windows.Forms.Label()
        Me.txtFechaDe = New System.Windows.Forms.TextBox()
        Me.dtFechaDe = New System.Windows.Forms.DateTimePicker()
        Me.dtFechaHasta = New System.Windows.Forms.DateTimePicker()
        Me.txtSala = New System.Windows.Forms.TextBox()
        Me.cbSala = New System.Windows.Forms.ComboBox()
        Me.txtTurno = New System.Windows.Forms.TextBox()
        Me.cbTurno = New System.Windows.Forms.ComboBox()
        Me.gbNino = New System.Windows.Forms.GroupBox()
        Me.btnBuscarNino = New System.Windows.Forms.Button()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtCurp = New System.Windows.Forms.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.lblCurp = New System.Windows.Forms.Label()
        Me.gbJustificacion = New System.Windows.Forms.GroupBox()
        Me.txtObservaciones = New IxdeVio.TextValidator(Me.components)
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.txtCveSala = New System.Windows.Forms.TextBox()
        Me.gbSala.SuspendLayout()
        Me.gbNino.SuspendLayout()
        Me.gbJustificacion.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbSala
        '
        Me.gbSala.Controls.Add(Me.txtFechaHasta)
        Me.gbSala.Controls.Add(Me.lblFechaHasta)
        Me.gbSala.Controls.Add(Me.lblFechaDe)
        Me.gbSala.Controls.Add(Me.lblTurno)
        Me.gbSala.Controls.Add(Me.txtFechaDe)
        Me.gbSala.Controls.Add(Me.dtFechaDe)
        Me.gbSala.Controls.Add(Me.dtFechaHasta)
        Me.gbSala.Controls.Add(Me.txtSala)
        Me.gbSala.Controls.Add(Me.cbSala)
        Me.gbSala.Controls.Add(Me.txtTurno)
        Me.gbSala.Controls.Add(Me.cbTurno)
        Me.gbSala.Location = New System.Drawing.Point(8, 0)
        Me.gbSala.Name = "gbSala"
        Me.gbSala.Size = New System.Drawing.Size(632, 48)
        Me.gbSala.TabIndex = 0
        Me.gbSala.TabStop = False
        Me.gbSala.Text = "Sala"
        '
        'txtFechaHasta
        '
        Me.txtFechaHasta.Location = New System.Drawing.Point(528, 16)
        Me.txtFechaHasta.Name = "txtFechaHasta"
        Me.txtFechaHasta.Size = New System.Drawing.Size(88, 20)
        Me.txtFechaHasta.TabIndex = 10
        Me.txtFechaHasta.Visible = False
        '
        'lblFechaHasta
        '
        Me.lblFechaHasta.Location = New System.Drawing.Point(483, 14)
        Me.lblFechaHasta.Name = "lblFechaHasta"
        Me.lblFechaHasta.Size = New System.Drawing.Size(40, 26)
        Me.lblFechaHasta.TabIndex = 8
        Me.lblFechaHasta.Text = "Fecha hasta :"
        '
        'lblFechaDe
        '
        Me.lblFechaDe.Location = New System.Drawing.Point(336, 16)
        Me.lblFechaDe.Name = "lblFechaDe"
        Me.lblFechaDe.Size = New System.Drawing.Size(40, 29)
        Me.lblFechaDe.TabIndex = 5
        Me.lblFechaDe.Text = "Fecha de :"
        '
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.Location = New System.Drawing.Point(168, 16)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Size = New System.Drawing.Size(41, 13)
        Me.lblTurno.TabIndex = 2
        Me.lblTurno.Text = "Turno :"
        '
        'txtFechaDe
        '
        Me.txtFechaDe.Location = New System.Drawing.Point(380, 16)
        Me.txtFechaDe.Name = "txtFechaDe"
        Me.txtFechaDe.Size = New System.Drawing.Size(88, 20)
        Me.txtFechaDe.TabIndex = 7
        Me.txtFechaDe.Visible = False
        '
        'dtFechaDe
        '
        Me.dtFechaDe.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFechaDe.Location = New System.Drawing.Point(380, 16)
        Me.dtFechaDe.Name = "dtFechaDe"
        Me.dtFechaDe.Size = New System.Drawing.Size(88, 20)
        Me.dtFechaDe.TabIndex = 6
        '
        'dtFechaHasta
        '
        Me.dtFechaHasta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFechaHasta.Location = New System.Drawing.Point(528, 16)
        Me.dtFechaHasta.Name = "dtFechaHasta"
        Me.dtFechaHasta.Size = New System.Drawing.Size(88, 20)
        Me.dtFechaHasta.TabIndex = 9
        '
        'txtSala
        '
        Me.txtSala.Location = New System.Drawing.Point(8, 16)
        Me.txtSala.Name = "txtSala"
        Me.txtSala.Size = New System.Drawing.Size(152, 20)
        Me.txtSala.TabIndex = 1
        Me.txtSala.Visible = False
        '
        'cbSala
        '
        Me.cbSala.FormattingEnabled = True
        Me.cbSala.Location = New System.Drawing.Point(8, 16)
        Me.cbSala.Name = "cbSala"
        Me.cbSala.Size = New System.Drawing.Size(152, 21)
        Me.cbSala.TabIndex = 0
        '
        'txtTurno
        '
        Me.txtTurno.Location = New System.Drawing.Point(210, 16)
        Me.txtTurno.Name = "txtTurno"
        Me.txtTurno.Size = New System.Drawing.Size(120, 20)
        Me.txtTurno.TabIndex = 4
        Me.txtTurno.Visible = False
        '
        'cbTurno
        '
        Me.cbTurno.FormattingEnabled = True
        Me.cbTurno.Location = New System.Drawing.Point(210, 16)
        Me.cbTurno.Name = "cbTurno"
        Me.cbTurno.Size = New System.Drawing.Size(120, 21)
        Me.cbTurno.TabIndex = 3
        '
        'gbNino
        '
        Me.gbNino.Controls.Add(Me.btnBuscarNino)
        Me.gbNino.Controls.Add(Me.txtNombre)
        Me.gbNino.Controls.Add(Me.txtCurp)
        Me.gbNino.Controls.Add(Me.lblNombre)
        Me.gbNino.Controls.Add(Me.lblCurp)
        Me.gbNino.Location = New System.Drawing.Point(8, 56)
        Me.gbNino.Name = "gbNino"
        Me.gbNino.Size = New System.Drawing.Size(632, 80)
        Me.gbNino.TabIndex = 1
        Me.gbNino.TabStop = False
        Me.gbNino.Text = "Niño"
        '
        'btnBuscarNino
        '
        Me.btnBuscarNino.BackColor = System.Drawing.Color.White
        Me.btnBuscarNino.Image = CType(resources.GetObject("btnBuscarNino.Image"), System.Drawing.Image)
        Me.btnBuscarNino.Location = New System.Drawing.Point(240, 16)
        Me.btnBuscarNino.Name = "btnBuscarNino"
        Me.btnBuscarNino.Size = New System.Drawing.Size(24, 24)
        Me.btnBuscarNino.TabIndex = 2
        Me.btnBuscarNino.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(72, 48)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.ReadOnly = True
        Me.txtNombre.Size = New System.Drawing.Size(392, 20)
        Me.txtNombre.TabIndex = 4
        '
        'txtCurp
        '
        Me.txtCurp.Enabled = False
        Me.txtCurp.Location = New System.Drawing.Point(72, 18)
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.ReadOnly = True
        Me.txtCurp.Size = New System.Drawing.Size(160, 20)
        Me.txtCurp.TabIndex = 1
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(19, 47)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 3
        Me.lblNombre.Text = "Nombre :"
        '
        'lblCurp
        '
        Me.lblCurp.AutoSize = True
        Me.lblCurp.Location = New System.Drawing.Point(16, 20)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(43, 13)
        Me.lblCurp.TabIndex = 0
        Me.lblCurp.Text = "CURP :"
        '
        'gbJustificacion
        '
        Me.gbJustificacion.Controls.Add(Me.txtObservaciones)
        Me.gbJustificacion.Location = New System.Drawing.Point(8, 144)
        Me.gbJustificacion.Name = "gbJustificacion"
        Me.gbJustificacion.Size = New System.Drawing.Size(632, 72)
        Me.gbJustificacion.TabIndex = 2
        Me.gbJustificacion.TabStop = False
        Me.gbJustificacion.Text = "Justificación"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(8, 16)
        Me.txtObservaciones.MaxLength = 100
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.MaskSize = 100
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(564, 48)
        Me.txtObservaciones.TabIndex = 0
        Me.txtObservaciones.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtObservaciones.Pattern = Nothing
        Me.txtObservaciones.UpperCase = False
        Me.txtObservaciones.Requerido = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(438, 224)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(96, 23)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(544, 224)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(96, 23)
        Me.btnCancelar.TabIndex = 5
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'txtCveSala
        '
        Me.txtCveSala.BackColor = System.Drawing.Color.White
        Me.txtCveSala.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCveSala.ForeColor = System.Drawing.Color.White
        Me.txtCveSala.Location = New System.Drawing.Point(32, 232)
        Me.txtCveSala.Name = "txtCveSala"
        Me.txtCveSala.Size = New System.Drawing.Size(88, 13)
        Me.txtCveSala.TabIndex = 3
        '
        'frmJustificacionDetalle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(650, 263)
        Me.Controls.Add(Me.txtCveSala)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbJustificacion)
        Me.Controls.Add(Me.gbNino)
        Me.Controls.Add(Me.gbSala)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJustificacionDetalle"
        Me.Text = "Agregar Justificación"
        Me.gbSala.ResumeLayout(False)
        Me.gbSala.PerformLayout()
        Me.gbNino.ResumeLayout(False)
        Me.gbNino.PerformLayout()
        Me.gbJustificacion.ResumeLayout(False)
        Me.gbJustificacion.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbSala As System.Windows.Forms.GroupBox
    Friend WithEvents lblTurno As System.Windows.Forms.Label
    Friend WithEvents lblFechaDe As System.Windows.Forms.Label
    Friend WithEvents lblFechaHasta As System.Windows.Forms.Label
    Friend WithEvents txtSala As System.Windows.Forms.TextBox
    Friend WithEvents txtTurno As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaDe As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaHasta As System.Windows.Forms.TextBox
    Friend WithEvents gbNino As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtCurp As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarNino As System.Windows.Forms.Button
    Friend WithEvents gbJustificacion As System.Windows.Forms.GroupBox
    Friend WithEvents txtObservaciones As IxdeVio.TextValidator
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents dtFechaDe As DateTimePicker
    Friend WithEvents dtFechaHasta As DateTimePicker
    Friend WithEvents cbSala As ComboBox
    Friend WithEvents cbTurno As ComboBox
    Friend WithEvents txtCveSala As TextBox
End Class
