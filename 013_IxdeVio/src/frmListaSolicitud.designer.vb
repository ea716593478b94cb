<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaSolicitud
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnSalir = New System.Windows.Forms.Button
        Me.btnImprime = New System.Windows.Forms.Button
        Me.dgvSolicitudes = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtNombre = New IxdeVio.TextValidator(Me.components)
        Me.lblNombre = New System.Windows.Forms.Label
        Me.txtCurp = New IxdeVio.TextValidator(Me.components)
        Me.lblCurp = New System.Windows.Forms.Label
        Me.txtNss = New IxdeVio.TextValidator(Me.components)
        Me.lblNss = New System.Windows.Forms.Label
        Me.txtFolio = New IxdeVio.TextValidator(Me.components)
        Me.lblFolio = New System.Windows.Forms.Label
        Me.sFolio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FolioIxdeVio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FolioInternet = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreNino = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNSS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sNombreAsegurado = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sTelParticular = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.sTelLaboral = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dFechaNacimiento = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dFechaSolInscripcion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sala = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CorreoElectronico = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvSolicitudes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSalir)
        Me.GroupBox1.Controls.Add(Me.btnImprime)
        Me.GroupBox1.Controls.Add(Me.dgvSolicitudes)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(983, 364)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(899, 335)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnImprime
        '
        Me.btnImprime.Location = New System.Drawing.Point(796, 335)
        Me.btnImprime.Name = "btnImprime"
        Me.btnImprime.Size = New System.Drawing.Size(88, 23)
        Me.btnImprime.TabIndex = 1
        Me.btnImprime.Text = "&Vista Previa"
        Me.btnImprime.UseVisualStyleBackColor = True
        '
        'dgvSolicitudes
        '
        Me.dgvSolicitudes.AllowUserToAddRows = False
        Me.dgvSolicitudes.AllowUserToDeleteRows = False
        Me.dgvSolicitudes.AllowUserToOrderColumns = True
        Me.dgvSolicitudes.AllowUserToResizeRows = False
        Me.dgvSolicitudes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSolicitudes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sFolio, Me.FolioIxdeVio, Me.FolioInternet, Me.sCURPNino, Me.sNombreNino, Me.sNSS, Me.sNombreAsegurado, Me.sTelParticular, Me.sTelLaboral, Me.dFechaNacimiento, Me.dFechaSolInscripcion, Me.Sala, Me.CorreoElectronico})
        Me.dgvSolicitudes.Location = New System.Drawing.Point(11, 19)
        Me.dgvSolicitudes.Name = "dgvSolicitudes"
        Me.dgvSolicitudes.ReadOnly = True
        Me.dgvSolicitudes.Size = New System.Drawing.Size(963, 310)
        Me.dgvSolicitudes.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Controls.Add(Me.lblNombre)
        Me.GroupBox2.Controls.Add(Me.txtCurp)
        Me.GroupBox2.Controls.Add(Me.lblCurp)
        Me.GroupBox2.Controls.Add(Me.txtNss)
        Me.GroupBox2.Controls.Add(Me.lblNss)
        Me.GroupBox2.Controls.Add(Me.txtFolio)
        Me.GroupBox2.Controls.Add(Me.lblFolio)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 378)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(640, 88)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Buscar Por"
        '
        'txtNombre
        '
        Me.txtNombre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombre.Location = New System.Drawing.Point(424, 56)
        Me.txtNombre.MaskSize = 27
        Me.txtNombre.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Pattern = Nothing
        Me.txtNombre.Requerido = False
        Me.txtNombre.Size = New System.Drawing.Size(192, 20)
        Me.txtNombre.TabIndex = 7
        Me.txtNombre.UpperCase = "True"
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(336, 56)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(50, 13)
        Me.lblNombre.TabIndex = 6
        Me.lblNombre.Text = "Nombre :"
        '
        'txtCurp
        '
        Me.txtCurp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurp.Location = New System.Drawing.Point(424, 24)
        Me.txtCurp.MaskSize = 27
        Me.txtCurp.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtCurp.Name = "txtCurp"
        Me.txtCurp.Pattern = Nothing
        Me.txtCurp.Requerido = False
        Me.txtCurp.Size = New System.Drawing.Size(192, 20)
        Me.txtCurp.TabIndex = 3
        Me.txtCurp.UpperCase = "True"
        '
        'lblCurp
        '
        Me.lblCurp.AutoSize = True
        Me.lblCurp.Location = New System.Drawing.Point(336, 32)
        Me.lblCurp.Name = "lblCurp"
        Me.lblCurp.Size = New System.Drawing.Size(55, 13)
        Me.lblCurp.TabIndex = 2
        Me.lblCurp.Text = "C.U.R.P. :"
        '
        'txtNss
        '
        Me.txtNss.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNss.Location = New System.Drawing.Point(80, 56)
        Me.txtNss.MaskSize = 27
        Me.txtNss.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtNss.Name = "txtNss"
        Me.txtNss.Pattern = Nothing
        Me.txtNss.Requerido = False
        Me.txtNss.Size = New System.Drawing.Size(192, 20)
        Me.txtNss.TabIndex = 5
        Me.txtNss.UpperCase = "True"
        '
        'lblNss
        '
        Me.lblNss.AutoSize = True
        Me.lblNss.Location = New System.Drawing.Point(32, 58)
        Me.lblNss.Name = "lblNss"
        Me.lblNss.Size = New System.Drawing.Size(35, 13)
        Me.lblNss.TabIndex = 4
        Me.lblNss.Text = "NSS :"
        '
        'txtFolio
        '
        Me.txtFolio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolio.Location = New System.Drawing.Point(80, 24)
        Me.txtFolio.MaskSize = 27
        Me.txtFolio.MaskType = IxdeVio.TextValidator.Types.Texto
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Pattern = Nothing
        Me.txtFolio.Requerido = False
        Me.txtFolio.Size = New System.Drawing.Size(192, 20)
        Me.txtFolio.TabIndex = 1
        Me.txtFolio.UpperCase = "True"
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Location = New System.Drawing.Point(32, 26)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(35, 13)
        Me.lblFolio.TabIndex = 0
        Me.lblFolio.Text = "Folio :"
        '
        'sFolio
        '
        Me.sFolio.HeaderText = "Folio"
        Me.sFolio.Name = "sFolio"
        Me.sFolio.ReadOnly = True
        '
        'FolioIxdeVio
        '
        Me.FolioIxdeVio.HeaderText = "Folio BELDETOR SmartClient"
        Me.FolioIxdeVio.Name = "FolioIxdeVio"
        Me.FolioIxdeVio.ReadOnly = True
        '
        'FolioInternet
        '
        Me.FolioInternet.HeaderText = "Folio Internet"
        Me.FolioInternet.Name = "FolioInternet"
        Me.FolioInternet.ReadOnly = True
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "CURP Niño"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        '
        'sNombreNino
        '
        Me.sNombreNino.HeaderText = "Nombre Niño"
        Me.sNombreNino.Name = "sNombreNino"
        Me.sNombreNino.ReadOnly = True
        '
        'sNSS
        '
        Me.sNSS.HeaderText = "NSS"
        Me.sNSS.Name = "sNSS"
        Me.sNSS.ReadOnly = True
        '
        'sNombreAsegurado
        '
        Me.sNombreAsegurado.HeaderText = "Nombre Tutor"
        Me.sNombreAsegurado.Name = "sNombreAsegurado"
        Me.sNombreAsegurado.ReadOnly = True
        '
        'sTelParticular
        '
        Me.sTelParticular.HeaderText = "Tel. Particular"
        Me.sTelParticular.Name = "sTelParticular"
        Me.sTelParticular.ReadOnly = True
        '
        'sTelLaboral
        '
        Me.sTelLaboral.HeaderText = "Tel. Laboral"
        Me.sTelLaboral.Name = "sTelLaboral"
        Me.sTelLaboral.ReadOnly = True
        '
        'dFechaNacimiento
        '
        Me.dFechaNacimiento.HeaderText = "Fecha Nacimiento"
        Me.dFechaNacimiento.Name = "dFechaNacimiento"
        Me.dFechaNacimiento.ReadOnly = True
        '
        'dFechaSolInscripcion
        '
        Me.dFechaSolInscripcion.HeaderText = "Fecha Inscripción"
        Me.dFechaSolInscripcion.Name = "dFechaSolInscripcion"
        Me.dFechaSolInscripcion.ReadOnly = True
        '
        'Sala
        '
        Me.Sala.HeaderText = "Sala"
        Me.Sala.Name = "Sala"
        Me.Sala.ReadOnly = True
        '
        'CorreoElectronico
        '
        Me.CorreoElectronico.HeaderText = "Correo Electrónico"
        Me.CorreoElectronico.Name = "CorreoElectronico"
        Me.CorreoElectronico.ReadOnly = True
        '
        'frmListaSolicitud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1000, 479)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaSolicitud"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado Solicitudes"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvSolicitudes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSolicitudes As System.Windows.Forms.DataGridView
    Friend WithEvents btnImprime As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents txtFolio As IxdeVio.TextValidator
    Friend WithEvents lblNss As System.Windows.Forms.Label
    Friend WithEvents txtNss As IxdeVio.TextValidator
    Friend WithEvents lblCurp As System.Windows.Forms.Label
    Friend WithEvents txtCurp As IxdeVio.TextValidator
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As IxdeVio.TextValidator
    Friend WithEvents sFolio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolioIxdeVio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolioInternet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNSS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreAsegurado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sTelParticular As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sTelLaboral As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaNacimiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaSolInscripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CorreoElectronico As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
