<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsistenciaManual
    Inherits IxdeVio.AbstractForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCodigo = New System.Windows.Forms.Label
        Me.txtCveCredencial = New System.Windows.Forms.TextBox
        Me.btnRegistrar = New System.Windows.Forms.Button
        Me.btnBuscar = New System.Windows.Forms.Button
        Me.gbDatos = New System.Windows.Forms.GroupBox
        Me.lblNombreNino = New System.Windows.Forms.Label
        Me.lblSala = New System.Windows.Forms.Label
        Me.lblResponsable = New System.Windows.Forms.Label
        Me.lblMovimiento = New System.Windows.Forms.Label
        Me.btnSalir = New System.Windows.Forms.Button
        Me.gbDatos.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(12, 15)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Text = "Credencial (CURP y folio)"
        '
        'txtCveCredencial
        '
        Me.txtCveCredencial.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCveCredencial.Location = New System.Drawing.Point(160, 12)
        Me.txtCveCredencial.MaxLength = 22
        Me.txtCveCredencial.Name = "txtCveCredencial"
        Me.txtCveCredencial.Size = New System.Drawing.Size(200, 20)
        Me.txtCveCredencial.TabIndex = 0
        '
        'btnRegistrar
        '
        Me.btnRegistrar.Location = New System.Drawing.Point(370, 10)
        Me.btnRegistrar.Name = "btnRegistrar"
        Me.btnRegistrar.Size = New System.Drawing.Size(75, 23)
        Me.btnRegistrar.TabIndex = 1
        Me.btnRegistrar.Text = "Registrar"
        '
        'btnBuscar
        '
        Me.btnBuscar.Location = New System.Drawing.Point(289, 165)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(75, 23)
        Me.btnBuscar.TabIndex = 4
        Me.btnBuscar.Text = "Buscar Niño"
        '
        'gbDatos
        '
        Me.gbDatos.Controls.Add(Me.lblNombreNino)
        Me.gbDatos.Controls.Add(Me.lblSala)
        Me.gbDatos.Controls.Add(Me.lblResponsable)
        Me.gbDatos.Controls.Add(Me.lblMovimiento)
        Me.gbDatos.Location = New System.Drawing.Point(12, 45)
        Me.gbDatos.Name = "gbDatos"
        Me.gbDatos.Size = New System.Drawing.Size(433, 110)
        Me.gbDatos.TabIndex = 2
        Me.gbDatos.TabStop = False
        Me.gbDatos.Text = "Datos del niño"
        '
        'lblNombreNino
        '
        Me.lblNombreNino.AutoSize = True
        Me.lblNombreNino.Location = New System.Drawing.Point(10, 20)
        Me.lblNombreNino.Name = "lblNombreNino"
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(10, 42)
        Me.lblSala.Name = "lblSala"
        '
        'lblResponsable
        '
        Me.lblResponsable.AutoSize = True
        Me.lblResponsable.Location = New System.Drawing.Point(10, 64)
        Me.lblResponsable.Name = "lblResponsable"
        '
        'lblMovimiento
        '
        Me.lblMovimiento.AutoSize = True
        Me.lblMovimiento.Location = New System.Drawing.Point(10, 86)
        Me.lblMovimiento.Name = "lblMovimiento"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(370, 165)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "Salir"
        '
        'frmAsistenciaManual
        '
        Me.AcceptButton = Me.btnRegistrar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(457, 198)
        Me.Controls.Add(Me.lblCodigo)
        Me.Controls.Add(Me.txtCveCredencial)
        Me.Controls.Add(Me.btnRegistrar)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.gbDatos)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAsistenciaManual"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registro Manual/Código de Barras"
        Me.gbDatos.ResumeLayout(False)
        Me.gbDatos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents txtCveCredencial As System.Windows.Forms.TextBox
    Friend WithEvents btnRegistrar As System.Windows.Forms.Button
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents gbDatos As System.Windows.Forms.GroupBox
    Friend WithEvents lblNombreNino As System.Windows.Forms.Label
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents lblResponsable As System.Windows.Forms.Label
    Friend WithEvents lblMovimiento As System.Windows.Forms.Label
    Friend WithEvents btnSalir As System.Windows.Forms.Button
End Class
