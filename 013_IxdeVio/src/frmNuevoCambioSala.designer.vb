<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuevoCambioSala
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
        Me.gbCambioSala = New System.Windows.Forms.GroupBox
        Me.dtMes = New System.Windows.Forms.DateTimePicker
        Me.btConsultar = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboTurno = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboSala = New System.Windows.Forms.ComboBox
        Me.lblSala = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNinos = New System.Windows.Forms.TextBox
        Me.btnEjecuta = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        Me.EntryGrid = New System.Windows.Forms.DataGrid
        Me.gbCambioSala.SuspendLayout()
        CType(Me.EntryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbCambioSala
        '
        Me.gbCambioSala.Controls.Add(Me.dtMes)
        Me.gbCambioSala.Controls.Add(Me.btConsultar)
        Me.gbCambioSala.Controls.Add(Me.Label3)
        Me.gbCambioSala.Controls.Add(Me.cboTurno)
        Me.gbCambioSala.Controls.Add(Me.Label2)
        Me.gbCambioSala.Controls.Add(Me.cboSala)
        Me.gbCambioSala.Controls.Add(Me.lblSala)
        Me.gbCambioSala.Location = New System.Drawing.Point(12, 12)
        Me.gbCambioSala.Name = "gbCambioSala"
        Me.gbCambioSala.Size = New System.Drawing.Size(777, 78)
        Me.gbCambioSala.TabIndex = 0
        Me.gbCambioSala.TabStop = False
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMM/ yyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(40, 50)
        Me.dtMes.MinDate = New Date(2004, 1, 1, 0, 0, 0, 0)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(135, 20)
        Me.dtMes.TabIndex = 7
        '
        'btConsultar
        '
        Me.btConsultar.Location = New System.Drawing.Point(601, 16)
        Me.btConsultar.Name = "btConsultar"
        Me.btConsultar.Size = New System.Drawing.Size(75, 23)
        Me.btConsultar.TabIndex = 6
        Me.btConsultar.Text = "Consultar"
        Me.btConsultar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Mes"
        '
        'cboTurno
        '
        Me.cboTurno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTurno.FormattingEnabled = True
        Me.cboTurno.Location = New System.Drawing.Point(369, 16)
        Me.cboTurno.Name = "cboTurno"
        Me.cboTurno.Size = New System.Drawing.Size(152, 21)
        Me.cboTurno.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(328, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Turno"
        '
        'cboSala
        '
        Me.cboSala.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSala.FormattingEnabled = True
        Me.cboSala.Location = New System.Drawing.Point(40, 16)
        Me.cboSala.Name = "cboSala"
        Me.cboSala.Size = New System.Drawing.Size(240, 21)
        Me.cboSala.TabIndex = 1
        '
        'lblSala
        '
        Me.lblSala.AutoSize = True
        Me.lblSala.Location = New System.Drawing.Point(6, 19)
        Me.lblSala.Name = "lblSala"
        Me.lblSala.Size = New System.Drawing.Size(28, 13)
        Me.lblSala.TabIndex = 0
        Me.lblSala.Text = "Sala"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 379)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Niños"
        '
        'txtNinos
        '
        Me.txtNinos.Enabled = False
        Me.txtNinos.Location = New System.Drawing.Point(52, 376)
        Me.txtNinos.Name = "txtNinos"
        Me.txtNinos.Size = New System.Drawing.Size(84, 20)
        Me.txtNinos.TabIndex = 3
        Me.txtNinos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnEjecuta
        '
        Me.btnEjecuta.ForeColor = System.Drawing.Color.Black
        Me.btnEjecuta.Location = New System.Drawing.Point(613, 374)
        Me.btnEjecuta.Name = "btnEjecuta"
        Me.btnEjecuta.Size = New System.Drawing.Size(75, 23)
        Me.btnEjecuta.TabIndex = 4
        Me.btnEjecuta.Text = "Guardar"
        Me.btnEjecuta.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(716, 374)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(75, 23)
        Me.btnSalir.TabIndex = 5
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'EntryGrid
        '
        Me.EntryGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EntryGrid.CaptionVisible = False
        Me.EntryGrid.DataMember = ""
        Me.EntryGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EntryGrid.Location = New System.Drawing.Point(12, 96)
        Me.EntryGrid.Name = "EntryGrid"
        Me.EntryGrid.ReadOnly = True
        Me.EntryGrid.Size = New System.Drawing.Size(777, 263)
        Me.EntryGrid.TabIndex = 9
        '
        'frmNuevoCambioSala
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(810, 419)
        Me.Controls.Add(Me.EntryGrid)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnEjecuta)
        Me.Controls.Add(Me.txtNinos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbCambioSala)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNuevoCambioSala"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambio de Sala"
        Me.gbCambioSala.ResumeLayout(False)
        Me.gbCambioSala.PerformLayout()
        CType(Me.EntryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbCambioSala As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNinos As System.Windows.Forms.TextBox
    Friend WithEvents btnEjecuta As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents cboSala As System.Windows.Forms.ComboBox
    Friend WithEvents lblSala As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTurno As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btConsultar As System.Windows.Forms.Button
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents EntryGrid As System.Windows.Forms.DataGrid
End Class
