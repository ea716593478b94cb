<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmControlVacunaMes
    Inherits AbstractForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dtMes = New System.Windows.Forms.DateTimePicker()
        Me.txtDelegacion = New System.Windows.Forms.TextBox()
        Me.txtRazonSocial = New System.Windows.Forms.TextBox()
        Me.txtUnidad = New System.Windows.Forms.TextBox()
        Me.lblMes = New System.Windows.Forms.Label()
        Me.lblDelegacion = New System.Windows.Forms.Label()
        Me.lblRazonSocial = New System.Windows.Forms.Label()
        Me.lblUnidad = New System.Windows.Forms.Label()
        Me.dgvVacunas = New System.Windows.Forms.DataGridView()
        Me.btnImprime = New System.Windows.Forms.Button()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.sNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescSala = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sDescVacuna = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dFechaAplic = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvVacunas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.dtMes)
        Me.Panel1.Controls.Add(Me.txtDelegacion)
        Me.Panel1.Controls.Add(Me.txtRazonSocial)
        Me.Panel1.Controls.Add(Me.txtUnidad)
        Me.Panel1.Controls.Add(Me.lblMes)
        Me.Panel1.Controls.Add(Me.lblDelegacion)
        Me.Panel1.Controls.Add(Me.lblRazonSocial)
        Me.Panel1.Controls.Add(Me.lblUnidad)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(794, 80)
        Me.Panel1.TabIndex = 0
        '
        'dtMes
        '
        Me.dtMes.CustomFormat = "MMMMyyyy"
        Me.dtMes.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtMes.Location = New System.Drawing.Point(596, 51)
        Me.dtMes.Name = "dtMes"
        Me.dtMes.ShowUpDown = True
        Me.dtMes.Size = New System.Drawing.Size(136, 20)
        Me.dtMes.TabIndex = 7
        '
        'txtDelegacion
        '
        Me.txtDelegacion.Location = New System.Drawing.Point(97, 51)
        Me.txtDelegacion.Name = "txtDelegacion"
        Me.txtDelegacion.ReadOnly = True
        Me.txtDelegacion.Size = New System.Drawing.Size(304, 20)
        Me.txtDelegacion.TabIndex = 5
        '
        'txtRazonSocial
        '
        Me.txtRazonSocial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRazonSocial.Location = New System.Drawing.Point(97, 24)
        Me.txtRazonSocial.Name = "txtRazonSocial"
        Me.txtRazonSocial.ReadOnly = True
        Me.txtRazonSocial.Size = New System.Drawing.Size(304, 21)
        Me.txtRazonSocial.TabIndex = 1
        '
        'txtUnidad
        '
        Me.txtUnidad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnidad.Location = New System.Drawing.Point(596, 24)
        Me.txtUnidad.Name = "txtUnidad"
        Me.txtUnidad.ReadOnly = True
        Me.txtUnidad.Size = New System.Drawing.Size(40, 21)
        Me.txtUnidad.TabIndex = 3
        '
        'lblMes
        '
        Me.lblMes.AutoSize = True
        Me.lblMes.BackColor = System.Drawing.Color.White
        Me.lblMes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMes.Location = New System.Drawing.Point(538, 53)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(33, 13)
        Me.lblMes.TabIndex = 6
        Me.lblMes.Text = "Mes :"
        '
        'lblDelegacion
        '
        Me.lblDelegacion.AutoSize = True
        Me.lblDelegacion.Location = New System.Drawing.Point(8, 53)
        Me.lblDelegacion.Name = "lblDelegacion"
        Me.lblDelegacion.Size = New System.Drawing.Size(67, 13)
        Me.lblDelegacion.TabIndex = 4
        Me.lblDelegacion.Text = "Delegacion :"
        '
        'lblRazonSocial
        '
        Me.lblRazonSocial.AutoSize = True
        Me.lblRazonSocial.BackColor = System.Drawing.Color.White
        Me.lblRazonSocial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRazonSocial.Location = New System.Drawing.Point(4, 27)
        Me.lblRazonSocial.Name = "lblRazonSocial"
        Me.lblRazonSocial.Size = New System.Drawing.Size(74, 13)
        Me.lblRazonSocial.TabIndex = 0
        Me.lblRazonSocial.Text = "Razón Social :"
        '
        'lblUnidad
        '
        Me.lblUnidad.AutoSize = True
        Me.lblUnidad.BackColor = System.Drawing.Color.White
        Me.lblUnidad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidad.Location = New System.Drawing.Point(538, 24)
        Me.lblUnidad.Name = "lblUnidad"
        Me.lblUnidad.Size = New System.Drawing.Size(47, 13)
        Me.lblUnidad.TabIndex = 2
        Me.lblUnidad.Text = "Unidad :"
        '
        'dgvVacunas
        '
        Me.dgvVacunas.AllowUserToAddRows = False
        Me.dgvVacunas.AllowUserToDeleteRows = False
        Me.dgvVacunas.AllowUserToOrderColumns = True
        Me.dgvVacunas.AllowUserToResizeRows = False
        Me.dgvVacunas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVacunas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sNombre, Me.sDescSala, Me.sDescVacuna, Me.dFechaAplic})
        Me.dgvVacunas.Location = New System.Drawing.Point(8, 96)
        Me.dgvVacunas.Name = "dgvVacunas"
        Me.dgvVacunas.ReadOnly = True
        Me.dgvVacunas.Size = New System.Drawing.Size(794, 248)
        Me.dgvVacunas.TabIndex = 1
        '
        'btnImprime
        '
        Me.btnImprime.Location = New System.Drawing.Point(612, 350)
        Me.btnImprime.Name = "btnImprime"
        Me.btnImprime.Size = New System.Drawing.Size(88, 24)
        Me.btnImprime.TabIndex = 2
        Me.btnImprime.Text = "&Vista Previa"
        Me.btnImprime.UseVisualStyleBackColor = True
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(716, 350)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(88, 24)
        Me.btnSalir.TabIndex = 3
        Me.btnSalir.Text = "&Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'sNombre
        '
        Me.sNombre.HeaderText = "Nombre"
        Me.sNombre.Name = "sNombre"
        Me.sNombre.ReadOnly = True
        Me.sNombre.Width = 280
        '
        'sDescSala
        '
        Me.sDescSala.HeaderText = "Sala"
        Me.sDescSala.Name = "sDescSala"
        Me.sDescSala.ReadOnly = True
        Me.sDescSala.Width = 160
        '
        'sDescVacuna
        '
        Me.sDescVacuna.HeaderText = "Biológico"
        Me.sDescVacuna.Name = "sDescVacuna"
        Me.sDescVacuna.ReadOnly = True
        Me.sDescVacuna.Width = 170
        '
        'dFechaAplic
        '
        Me.dFechaAplic.HeaderText = "Fecha programada para la aplicación"
        Me.dFechaAplic.Name = "dFechaAplic"
        Me.dFechaAplic.ReadOnly = True
        Me.dFechaAplic.Width = 123
        '
        'frmControlVacunaMes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(811, 384)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.btnImprime)
        Me.Controls.Add(Me.dgvVacunas)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmControlVacunaMes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Control de Vacunas Mensual"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvVacunas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblUnidad As System.Windows.Forms.Label
    Friend WithEvents lblRazonSocial As System.Windows.Forms.Label
    Friend WithEvents lblDelegacion As System.Windows.Forms.Label
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents txtUnidad As System.Windows.Forms.TextBox
    Friend WithEvents txtRazonSocial As System.Windows.Forms.TextBox
    Friend WithEvents txtDelegacion As System.Windows.Forms.TextBox
    Friend WithEvents dtMes As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvVacunas As System.Windows.Forms.DataGridView
    Friend WithEvents btnImprime As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button
    Friend WithEvents sNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescSala As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sDescVacuna As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dFechaAplic As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
