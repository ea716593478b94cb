<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBajasEncuesta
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
        Me.gpbNombreNino = New System.Windows.Forms.GroupBox
        Me.lblNombreNino = New System.Windows.Forms.Label
        Me.gpbMotivoBaja = New System.Windows.Forms.GroupBox
        Me.lblMotivoBaja = New System.Windows.Forms.Label
        Me.gpbCurpNino = New System.Windows.Forms.GroupBox
        Me.lblCurpNino = New System.Windows.Forms.Label
        Me.gpbFechaBaja = New System.Windows.Forms.GroupBox
        Me.lblFechaBaja = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.lblLeyenda = New System.Windows.Forms.Label
        Me.pnlCuestionario = New System.Windows.Forms.Panel
        Me.gpbNombreNino.SuspendLayout()
        Me.gpbMotivoBaja.SuspendLayout()
        Me.gpbCurpNino.SuspendLayout()
        Me.gpbFechaBaja.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbNombreNino
        '
        Me.gpbNombreNino.Controls.Add(Me.lblNombreNino)
        Me.gpbNombreNino.Location = New System.Drawing.Point(23, 22)
        Me.gpbNombreNino.Name = "gpbNombreNino"
        Me.gpbNombreNino.Size = New System.Drawing.Size(322, 51)
        Me.gpbNombreNino.TabIndex = 0
        Me.gpbNombreNino.TabStop = False
        Me.gpbNombreNino.Text = "Nombre del niño"
        '
        'lblNombreNino
        '
        Me.lblNombreNino.AutoSize = True
        Me.lblNombreNino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombreNino.Location = New System.Drawing.Point(16, 23)
        Me.lblNombreNino.Name = "lblNombreNino"
        Me.lblNombreNino.Size = New System.Drawing.Size(264, 13)
        Me.lblNombreNino.TabIndex = 3
        Me.lblNombreNino.Text = "PEREZ LOPEZ MARIA FERNANDA"
        '
        'gpbMotivoBaja
        '
        Me.gpbMotivoBaja.Controls.Add(Me.lblMotivoBaja)
        Me.gpbMotivoBaja.Location = New System.Drawing.Point(351, 22)
        Me.gpbMotivoBaja.Name = "gpbMotivoBaja"
        Me.gpbMotivoBaja.Size = New System.Drawing.Size(184, 51)
        Me.gpbMotivoBaja.TabIndex = 1
        Me.gpbMotivoBaja.TabStop = False
        Me.gpbMotivoBaja.Text = "Motivo de Baja"
        '
        'lblMotivoBaja
        '
        Me.lblMotivoBaja.AutoSize = True
        Me.lblMotivoBaja.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotivoBaja.Location = New System.Drawing.Point(18, 23)
        Me.lblMotivoBaja.Name = "lblMotivoBaja"
        Me.lblMotivoBaja.Size = New System.Drawing.Size(152, 13)
        Me.lblMotivoBaja.TabIndex = 4
        Me.lblMotivoBaja.Text = "FALTAS CONSECUTIVAS"
        '
        'gpbCurpNino
        '
        Me.gpbCurpNino.Controls.Add(Me.lblCurpNino)
        Me.gpbCurpNino.Location = New System.Drawing.Point(23, 76)
        Me.gpbCurpNino.Name = "gpbCurpNino"
        Me.gpbCurpNino.Size = New System.Drawing.Size(322, 51)
        Me.gpbCurpNino.TabIndex = 1
        Me.gpbCurpNino.TabStop = False
        Me.gpbCurpNino.Text = "CURP"
        '
        'lblCurpNino
        '
        Me.lblCurpNino.AutoSize = True
        Me.lblCurpNino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurpNino.Location = New System.Drawing.Point(16, 22)
        Me.lblCurpNino.Name = "lblCurpNino"
        Me.lblCurpNino.Size = New System.Drawing.Size(151, 13)
        Me.lblCurpNino.TabIndex = 5
        Me.lblCurpNino.Text = "XXXXXXXXXXXXXXXXXX"
        '
        'gpbFechaBaja
        '
        Me.gpbFechaBaja.Controls.Add(Me.lblFechaBaja)
        Me.gpbFechaBaja.Location = New System.Drawing.Point(351, 76)
        Me.gpbFechaBaja.Name = "gpbFechaBaja"
        Me.gpbFechaBaja.Size = New System.Drawing.Size(184, 51)
        Me.gpbFechaBaja.TabIndex = 2
        Me.gpbFechaBaja.TabStop = False
        Me.gpbFechaBaja.Text = "Fecha de baja"
        '
        'lblFechaBaja
        '
        Me.lblFechaBaja.AutoSize = True
        Me.lblFechaBaja.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaBaja.Location = New System.Drawing.Point(18, 22)
        Me.lblFechaBaja.Name = "lblFechaBaja"
        Me.lblFechaBaja.Size = New System.Drawing.Size(89, 13)
        Me.lblFechaBaja.TabIndex = 5
        Me.lblFechaBaja.Text = "DD/MM/YYYY"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(372, 534)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(460, 534)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 5
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'lblLeyenda
        '
        Me.lblLeyenda.AutoSize = True
        Me.lblLeyenda.Location = New System.Drawing.Point(20, 142)
        Me.lblLeyenda.Name = "lblLeyenda"
        Me.lblLeyenda.Size = New System.Drawing.Size(386, 13)
        Me.lblLeyenda.TabIndex = 6
        Me.lblLeyenda.Text = "Selecciona a tu consideración el o los motivos por los que se dio de baja al niño." & _
            ""
        '
        'pnlCuestionario
        '
        Me.pnlCuestionario.AutoScroll = True
        Me.pnlCuestionario.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCuestionario.Location = New System.Drawing.Point(23, 171)
        Me.pnlCuestionario.Name = "pnlCuestionario"
        Me.pnlCuestionario.Size = New System.Drawing.Size(512, 357)
        Me.pnlCuestionario.TabIndex = 7
        '
        'frmBajasEncuesta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(559, 569)
        Me.Controls.Add(Me.pnlCuestionario)
        Me.Controls.Add(Me.lblLeyenda)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gpbFechaBaja)
        Me.Controls.Add(Me.gpbCurpNino)
        Me.Controls.Add(Me.gpbMotivoBaja)
        Me.Controls.Add(Me.gpbNombreNino)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBajasEncuesta"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Encuesta Motivo de Baja ""Bajas Consecutivas"" o ""Voluntario"""
        Me.gpbNombreNino.ResumeLayout(False)
        Me.gpbNombreNino.PerformLayout()
        Me.gpbMotivoBaja.ResumeLayout(False)
        Me.gpbMotivoBaja.PerformLayout()
        Me.gpbCurpNino.ResumeLayout(False)
        Me.gpbCurpNino.PerformLayout()
        Me.gpbFechaBaja.ResumeLayout(False)
        Me.gpbFechaBaja.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gpbNombreNino As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents gpbMotivoBaja As System.Windows.Forms.GroupBox
    Friend WithEvents lblMotivoBaja As System.Windows.Forms.Label
    Friend WithEvents gpbCurpNino As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurpNino As System.Windows.Forms.Label
    Friend WithEvents gpbFechaBaja As System.Windows.Forms.GroupBox
    Friend WithEvents lblFechaBaja As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents lblLeyenda As System.Windows.Forms.Label
    Friend WithEvents pnlCuestionario As System.Windows.Forms.Panel
End Class
