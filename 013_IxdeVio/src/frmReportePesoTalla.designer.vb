Imports Microsoft.Office.Interop
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Util.CommonUtils
Imports BELDETOR.Framework.Util.WebService
Imports BELDETOR.Framework.Util.Constants
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Dto.Expediente


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportePesoTalla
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
        Me.dgPesoTalla = New System.Windows.Forms.DataGridView()
        Me.sCURPNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sNombreNino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sPeso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sTalla = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaMedicion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.btnTomaPesoTalla = New System.Windows.Forms.Button()
        Me.btnAlteracion = New System.Windows.Forms.Button()
        CType(Me.dgPesoTalla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgPesoTalla
        '
        Me.dgPesoTalla.AllowUserToResizeRows = False
        Me.dgPesoTalla.AutoGenerateColumns = False
        Me.dgPesoTalla.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPesoTalla.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sCURPNino, Me.sNombreNino, Me.sSala, Me.sPeso, Me.sTalla, Me.dFechaMedicion})
        Me.dgPesoTalla.Location = New System.Drawing.Point(12, 39)
        Me.dgPesoTalla.Name = "dgPesoTalla"
        Me.dgPesoTalla.ReadOnly = True
        Me.dgPesoTalla.Size = New System.Drawing.Size(686, 270)
        Me.dgPesoTalla.TabIndex = 1
        '
        'sCURPNino
        '
        Me.sCURPNino.HeaderText = "CURP"
        Me.sCURPNino.Name = "sCURPNino"
        Me.sCURPNino.ReadOnly = True
        Me.sCURPNino.Width = 130
        '
        'sNombreNino
        '
        Me.sNombreNino.HeaderText = "Nombre"
        Me.sNombreNino.Name = "sNombreNino"
        Me.sNombreNino.ReadOnly = True
        Me.sNombreNino.Width = 170
        '
        'sSala
        '
        Me.sSala.HeaderText = "Sala"
        Me.sSala.Name = "sSala"
        Me.sSala.ReadOnly = True
        '
        'sPeso
        '
        Me.sPeso.HeaderText = "Peso"
        Me.sPeso.Name = "sPeso"
        Me.sPeso.ReadOnly = True
        Me.sPeso.Width = 50
        '
        'sTalla
        '
        Me.sTalla.HeaderText = "Talla"
        Me.sTalla.Name = "sTalla"
        Me.sTalla.ReadOnly = True
        Me.sTalla.Width = 50
        '
        'dFechaMedicion
        '
        Me.dFechaMedicion.HeaderText = "Fecha Medición"
        Me.dFechaMedicion.Name = "dFechaMedicion"
        Me.dFechaMedicion.ReadOnly = True
        Me.dFechaMedicion.Width = 120
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMMyyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(580, 13)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(118, 20)
        Me.dtMes.TabIndex = 0
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(623, 318)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 39)
        Me.btnSalir.TabIndex = 4
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'btnTomaPesoTalla
        '
        Me.btnTomaPesoTalla.Location = New System.Drawing.Point(522, 318)
        Me.btnTomaPesoTalla.Name = "btnTomaPesoTalla"
        Me.btnTomaPesoTalla.Size = New System.Drawing.Size(95, 39)
        Me.btnTomaPesoTalla.TabIndex = 3
        Me.btnTomaPesoTalla.Text = "Reporte &Toma de Peso y Talla"
        Me.btnTomaPesoTalla.UseVisualStyleBackColor = True
        '
        'btnAlteracion
        '
        Me.btnAlteracion.Location = New System.Drawing.Point(412, 318)
        Me.btnAlteracion.Name = "btnAlteracion"
        Me.btnAlteracion.Size = New System.Drawing.Size(104, 39)
        Me.btnAlteracion.TabIndex = 2
        Me.btnAlteracion.Text = "Reporte &Alteración de Peso"
        Me.btnAlteracion.UseVisualStyleBackColor = True
        '
        'frmReportePesoTalla
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(720, 366)
        Me.Controls.Add(Me.btnAlteracion)
        Me.Controls.Add(Me.btnTomaPesoTalla)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.dtMes)
        Me.Controls.Add(Me.dgPesoTalla)
        Me.Name = "frmReportePesoTalla"
        Me.Text = "Control de Peso y Talla"
        CType(Me.dgPesoTalla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False

    End Sub
    Friend WithEvents dgPesoTalla As System.Windows.Forms.DataGridView
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents btnTomaPesoTalla As System.Windows.Forms.Button
    Friend WithEvents btnAlteracion As System.Windows.Forms.Button
    Friend WithEvents sCURPNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sNombreNino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sPeso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sTalla As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaMedicion As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
