<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportesSolicitudesTramite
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
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnVistaPrevia = New System.Windows.Forms.Button()
        Me.gbReporte = New System.Windows.Forms.GroupBox()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaFin = New System.Windows.Forms.Label()
        Me.dtpFechaInicio = New System.Windows.Forms.DateTimePicker()
        Me.lblFechaInicio = New System.Windows.Forms.Label()
        Me.rbNinosConRevaloracion = New System.Windows.Forms.RadioButton()
        Me.rbSolicitudesCanceladas = New System.Windows.Forms.RadioButton()
        Me.gbReporte.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(425, 138)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 7
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnVistaPrevia
        '
        Me.btnVistaPrevia.Location = New System.Drawing.Point(329, 138)
        Me.btnVistaPrevia.Name = "btnVistaPrevia"
        Me.btnVistaPrevia.Size = New System.Drawing.Size(75, 23)
        Me.btnVistaPrevia.TabIndex = 6
        Me.btnVistaPrevia.Text = "Vista Previa"
        Me.btnVistaPrevia.UseVisualStyleBackColor = True
        '
        'gbReporte
        '
        Me.gbReporte.Controls.Add(Me.dtpFechaFin)
        Me.gbReporte.Controls.Add(Me.lblFechaFin)
        Me.gbReporte.Controls.Add(Me.dtpFechaInicio)
        Me.gbReporte.Controls.Add(Me.lblFechaInicio)
        Me.gbReporte.Controls.Add(Me.rbNinosConRevaloracion)
        Me.gbReporte.Controls.Add(Me.rbSolicitudesCanceladas)
        Me.gbReporte.Location = New System.Drawing.Point(12, 12)
        Me.gbReporte.Name = "gbReporte"
        Me.gbReporte.Size = New System.Drawing.Size(488, 117)
        Me.gbReporte.TabIndex = 8
        Me.gbReporte.TabStop = False
        Me.gbReporte.Text = "Reportes"
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtpFechaFin.CustomFormat = "hh:mm"
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFin.Location = New System.Drawing.Point(289, 87)
        Me.dtpFechaFin.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Size = New System.Drawing.Size(96, 20)
        Me.dtpFechaFin.TabIndex = 5
        Me.dtpFechaFin.Value = New Date(2015, 9, 4, 0, 0, 0, 0)
        '
        'lblFechaFin
        '
        Me.lblFechaFin.AutoSize = True
        Me.lblFechaFin.Location = New System.Drawing.Point(226, 91)
        Me.lblFechaFin.Name = "lblFechaFin"
        Me.lblFechaFin.Size = New System.Drawing.Size(57, 13)
        Me.lblFechaFin.TabIndex = 4
        Me.lblFechaFin.Text = "Fecha Fin:"
        '
        'dtpFechaInicio
        '
        Me.dtpFechaInicio.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.dtpFechaInicio.CustomFormat = "hh:mm"
        Me.dtpFechaInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaInicio.Location = New System.Drawing.Point(92, 89)
        Me.dtpFechaInicio.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFechaInicio.Name = "dtpFechaInicio"
        Me.dtpFechaInicio.Size = New System.Drawing.Size(96, 20)
        Me.dtpFechaInicio.TabIndex = 3
        Me.dtpFechaInicio.Value = New Date(2015, 9, 4, 0, 0, 0, 0)
        '
        'lblFechaInicio
        '
        Me.lblFechaInicio.AutoSize = True
        Me.lblFechaInicio.Location = New System.Drawing.Point(21, 91)
        Me.lblFechaInicio.Name = "lblFechaInicio"
        Me.lblFechaInicio.Size = New System.Drawing.Size(68, 13)
        Me.lblFechaInicio.TabIndex = 2
        Me.lblFechaInicio.Text = "Fecha Inicio:"
        '
        'rbNinosConRevaloracion
        '
        Me.rbNinosConRevaloracion.AutoSize = True
        Me.rbNinosConRevaloracion.Location = New System.Drawing.Point(24, 59)
        Me.rbNinosConRevaloracion.Name = "rbNinosConRevaloracion"
        Me.rbNinosConRevaloracion.Size = New System.Drawing.Size(151, 17)
        Me.rbNinosConRevaloracion.TabIndex = 1
        Me.rbNinosConRevaloracion.Text = "Niños(as) con revaloración"
        Me.rbNinosConRevaloracion.UseVisualStyleBackColor = True
        '
        'rbSolicitudesCanceladas
        '
        Me.rbSolicitudesCanceladas.AutoSize = True
        Me.rbSolicitudesCanceladas.Location = New System.Drawing.Point(24, 25)
        Me.rbSolicitudesCanceladas.Name = "rbSolicitudesCanceladas"
        Me.rbSolicitudesCanceladas.Size = New System.Drawing.Size(134, 17)
        Me.rbSolicitudesCanceladas.TabIndex = 0
        Me.rbSolicitudesCanceladas.Text = "Solicitudes canceladas"
        Me.rbSolicitudesCanceladas.UseVisualStyleBackColor = True
        '
        'frmReportesSolicitudesTramite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(510, 169)
        Me.Controls.Add(Me.gbReporte)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnVistaPrevia)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportesSolicitudesTramite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reportes de solicitudes en trámite"
        Me.gbReporte.ResumeLayout(False)
        Me.gbReporte.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents gbReporte As System.Windows.Forms.GroupBox
    Friend WithEvents rbNinosConRevaloracion As System.Windows.Forms.RadioButton
    Friend WithEvents rbSolicitudesCanceladas As System.Windows.Forms.RadioButton
    Friend WithEvents lblFechaInicio As System.Windows.Forms.Label
    Friend WithEvents dtpFechaInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFechaFin As System.Windows.Forms.Label
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
End Class
